Marker file: Control/UserStatus.ascx is the compiled class ASP.control_userstatus_ascx in bin/Business.dll (see bin/*.compiled).
