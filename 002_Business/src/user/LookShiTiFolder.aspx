Marker file: user/LookShiTiFolder.aspx is the compiled class ASP.user_lookshitifolder_aspx in bin/Business.dll (see bin/*.compiled).
