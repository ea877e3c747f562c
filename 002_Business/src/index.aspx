Marker file: index.aspx is the compiled class ASP.index_aspx in bin/Business.dll (see bin/*.compiled).
