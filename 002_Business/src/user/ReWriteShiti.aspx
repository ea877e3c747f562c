Marker file: user/ReWriteShiti.aspx is the compiled class ASP.user_rewriteshiti_aspx in bin/Business.dll (see bin/*.compiled).
