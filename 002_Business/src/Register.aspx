Marker file: Register.aspx is the compiled class ASP.register_aspx in bin/Business.dll (see bin/*.compiled).
