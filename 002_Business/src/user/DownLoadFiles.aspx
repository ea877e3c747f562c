Marker file: user/DownLoadFiles.aspx is the compiled class ASP.user_downloadfiles_aspx in bin/Business.dll (see bin/*.compiled).
