// Stand-in for the DevExpress ASPx v7.2 assembly attributes: the embedded client script.
[assembly: System.Web.UI.WebResource("DevExpress.Web.dx.js", "text/javascript")]
