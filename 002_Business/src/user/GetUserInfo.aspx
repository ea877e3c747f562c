Marker file: user/GetUserInfo.aspx is the compiled class ASP.user_getuserinfo_aspx in bin/Business.dll (see bin/*.compiled).
