Marker file: Control/SetShiTiInfo.ascx is the compiled class ASP.control_setshitiinfo_ascx in bin/Business.dll (see bin/*.compiled).
