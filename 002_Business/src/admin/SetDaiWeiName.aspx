Marker file: admin/SetDaiWeiName.aspx is the compiled class ASP.admin_setdaiweiname_aspx in bin/Business.dll (see bin/*.compiled).
