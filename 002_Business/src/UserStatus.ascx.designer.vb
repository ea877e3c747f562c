Option Strict On
Option Explicit On

Partial Public Class Control_UserStatus
    Protected ASPxLabel1 As Global.DevExpress.Web.ASPxEditors.ASPxLabel
    Protected Image1 As Global.System.Web.UI.WebControls.Image
    Protected HyperLink1 As Global.System.Web.UI.WebControls.HyperLink
    Protected Panel1 As Global.System.Web.UI.WebControls.Panel
End Class
