Marker file: FindPsd.aspx is the compiled class ASP.findpsd_aspx in bin/Business.dll (see bin/*.compiled).
