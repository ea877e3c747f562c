Marker file: ErrorMsg.aspx is the compiled class ASP.errormsg_aspx in bin/Business.dll (see bin/*.compiled).
