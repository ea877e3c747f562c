Marker file: admin/SetShiTiInfo.aspx is the compiled class ASP.admin_setshitiinfo_aspx in bin/Business.dll (see bin/*.compiled).
