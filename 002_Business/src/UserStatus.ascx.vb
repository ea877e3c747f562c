' For a signed-in user, shows a greeting and the number of messages; when no one is signed in,
' hides the status panel.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors
Imports System.Web.Security

Partial Public Class Control_UserStatus
    Inherits UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If (System.Web.Security.Membership.GetUser() Is Nothing) Then
            Panel1.Visible = False
        Else
            ASPxLabel1.Text = System.Web.Security.Membership.GetUser().UserName + " 你好！"

            ' GetMsgCount is called without parentheses, which VB allows for a method with no
            ' arguments.
            HyperLink1.Text = String.Format("消息({0})", GetMsgCount)

        End If


    End Sub
    Public Function GetMsgCount() As Integer
        Try
            ' Reached from Page_Load only after it has checked that a user is signed in.
            Return Business.UserInfoClass.GetUserMsgCount(System.Web.Security.Membership.GetUser().UserName)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
