Marker file: Control/ShowUserInfo.ascx is the compiled class ASP.control_showuserinfo_ascx in bin/Business.dll (see bin/*.compiled).
