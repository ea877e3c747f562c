Marker file: Control/LookUserInfo.ascx is the compiled class ASP.control_lookuserinfo_ascx in bin/Business.dll (see bin/*.compiled).
