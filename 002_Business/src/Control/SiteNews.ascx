Marker file: Control/SiteNews.ascx is the compiled class ASP.control_sitenews_ascx in bin/Business.dll (see bin/*.compiled).
