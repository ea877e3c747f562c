Marker file: user/GetDoc.aspx is the compiled class ASP.user_getdoc_aspx in bin/Business.dll (see bin/*.compiled).
