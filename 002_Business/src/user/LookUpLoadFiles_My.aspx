Marker file: user/LookUpLoadFiles_My.aspx is the compiled class ASP.user_lookuploadfiles_my_aspx in bin/Business.dll (see bin/*.compiled).
