Marker file: SiteMapPage.aspx is the compiled class ASP.sitemappage_aspx in bin/Business.dll (see bin/*.compiled).
