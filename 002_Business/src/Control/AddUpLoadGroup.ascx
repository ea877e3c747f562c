Marker file: Control/AddUpLoadGroup.ascx is the compiled class ASP.control_adduploadgroup_ascx in bin/Business.dll (see bin/*.compiled).
