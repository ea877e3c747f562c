Marker file: CreateShiJuan.aspx is the compiled class ASP.createshijuan_aspx in bin/Business.dll (see bin/*.compiled).
