Marker file: GetHeadPic.aspx is the compiled class ASP.getheadpic_aspx in bin/Business.dll (see bin/*.compiled).
