Marker file: Global.asax is the compiled class ASP.global_asax in bin/Business.dll (see bin/*.compiled).
