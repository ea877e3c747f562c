Marker file: admin/LookAllShiTi.aspx is the compiled class ASP.admin_lookallshiti_aspx in bin/Business.dll (see bin/*.compiled).
