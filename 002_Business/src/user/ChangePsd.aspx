Marker file: user/ChangePsd.aspx is the compiled class ASP.user_changepsd_aspx in bin/Business.dll (see bin/*.compiled).
