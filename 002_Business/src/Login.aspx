Marker file: Login.aspx is the compiled class ASP.login_aspx in bin/Business.dll (see bin/*.compiled).
