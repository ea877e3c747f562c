Marker file: Control/SiteLinks.ascx is the compiled class ASP.control_sitelinks_ascx in bin/Business.dll (see bin/*.compiled).
