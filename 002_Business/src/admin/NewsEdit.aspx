Marker file: admin/NewsEdit.aspx is the compiled class ASP.admin_newsedit_aspx in bin/Business.dll (see bin/*.compiled).
