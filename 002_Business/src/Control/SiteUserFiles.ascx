Marker file: Control/SiteUserFiles.ascx is the compiled class ASP.control_siteuserfiles_ascx in bin/Business.dll (see bin/*.compiled).
