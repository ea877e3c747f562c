Marker file: user/LookShiTi.aspx is the compiled class ASP.user_lookshiti_aspx in bin/Business.dll (see bin/*.compiled).
