Option Strict On
Option Explicit On

Partial Public Class Control_SiteLinks
    Protected Image1 As Global.System.Web.UI.WebControls.Image
    Protected Panel_EditLink As Global.System.Web.UI.WebControls.Panel
    Protected Repeater1 As Global.System.Web.UI.WebControls.Repeater
    Protected ASPxGridView1 As Global.DevExpress.Web.ASPxGridView.ASPxGridView
    Protected ASPxPopupControl1 As Global.DevExpress.Web.ASPxPopupControl.ASPxPopupControl
    Protected SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource
End Class
