Option Strict On
Option Explicit On

Partial Public Class Control_LookUserInfo
    Protected ASPxLabel1 As Global.DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxTextBox1 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox
    Protected ASPxLabel2 As Global.DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxTextBox2 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox
    Protected ASPxLabel3 As Global.DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxTextBox3 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox
    Protected ASPxLabel4 As Global.DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxTextBox4 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox
    Protected Button1 As Global.System.Web.UI.WebControls.Button
    Protected ASPxRoundPanel1 As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
End Class
