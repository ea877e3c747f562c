Marker file: user/UpLoadFile.aspx is the compiled class ASP.user_uploadfile_aspx in bin/Business.dll (see bin/*.compiled).
