Marker file: user/ShitiIdListToFolder.aspx is the compiled class ASP.user_shitiidlisttofolder_aspx in bin/Business.dll (see bin/*.compiled).
