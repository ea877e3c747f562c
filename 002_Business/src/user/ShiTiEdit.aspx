Marker file: user/ShiTiEdit.aspx is the compiled class ASP.user_shitiedit_aspx in bin/Business.dll (see bin/*.compiled).
