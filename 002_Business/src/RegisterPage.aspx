Marker file: RegisterPage.aspx is the compiled class ASP.registerpage_aspx in bin/Business.dll (see bin/*.compiled).
