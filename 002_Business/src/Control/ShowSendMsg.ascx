Marker file: Control/ShowSendMsg.ascx is the compiled class ASP.control_showsendmsg_ascx in bin/Business.dll (see bin/*.compiled).
