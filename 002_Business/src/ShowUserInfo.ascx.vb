' Declares the controls of a user-info display, including a popup and a nested send-message
' control; its Page_Load is empty, so this class runs no logic of its own on load.
Imports System.Web.Security
Imports DevExpress.Web.ASPxGridView
Imports DevExpress.Web.ASPxGridView.Rendering
Imports System.Web.UI.WebControls

Public Class Control_ShowUserInfo
    Inherits System.Web.UI.UserControl

    Protected ASPxImage1 As Global.DevExpress.Web.ASPxEditors.ASPxImage
    Protected Panel1 As Global.System.Web.UI.WebControls.Panel
    Protected ASPxPopupControl1 As Global.DevExpress.Web.ASPxPopupControl.ASPxPopupControl
    Protected ShowSendMsg1 As Global.ASP.control_showsendmsg_ascx

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
