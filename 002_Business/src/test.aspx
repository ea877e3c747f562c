Marker file: test.aspx is the compiled class ASP.test_aspx in bin/Business.dll (see bin/*.compiled).
