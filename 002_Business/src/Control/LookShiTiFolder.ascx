Marker file: Control/LookShiTiFolder.ascx is the compiled class ASP.control_lookshitifolder_ascx in bin/Business.dll (see bin/*.compiled).
