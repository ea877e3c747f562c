Marker file: Control/LookShiTiAll.ascx is the compiled class ASP.control_lookshitiall_ascx in bin/Business.dll (see bin/*.compiled).
