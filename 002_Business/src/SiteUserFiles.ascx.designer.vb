Option Strict On
Option Explicit On

Partial Public Class Control_SiteUserFiles
    Protected Repeater1 As Global.System.Web.UI.WebControls.Repeater
    Protected SqlDataSource_File As Global.System.Web.UI.WebControls.SqlDataSource
End Class
