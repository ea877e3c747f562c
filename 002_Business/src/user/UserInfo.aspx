Marker file: user/UserInfo.aspx is the compiled class ASP.user_userinfo_aspx in bin/Business.dll (see bin/*.compiled).
