' Page_Load loads the signed-in membership user on every request. On the first request only, it
' fills the four boxes and locks every box except the e-mail one. Button1_Click saves the edited
' e-mail.
Imports System
Imports System.Web
Imports System.Web.Profile
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxRoundPanel

Partial Public Class Control_LookUserInfo
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Set in Page_Load, which runs before postback events, so Button1_Click sees the user of the
    ''' current request.
    ''' </summary>
    Dim curUser As MembershipUser
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Needs a signed-in user, because GetUser returns Nothing when there is none.
        curUser = System.Web.Security.Membership.GetUser()
        If Not (Me.Page.IsPostBack()) Then

            ASPxLabel1.Text = "用户名："
            ASPxTextBox1.Text = curUser.UserName
            ASPxTextBox1.Enabled = False

            ASPxLabel2.Text = "邮箱："
            ASPxTextBox2.Text = curUser.Email

            ASPxLabel3.Text = "申请日期："
            ASPxTextBox3.Enabled = False
            ASPxTextBox3.Text = curUser.CreationDate.ToLongDateString()

            ASPxLabel4.Text = "上次登录："
            ASPxTextBox4.Enabled = False
            ASPxTextBox4.Text = curUser.LastLoginDate.ToLongDateString()


        End If
    End Sub
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        curUser.Email = ASPxTextBox2.Text
        Membership.UpdateUser(curUser)
    End Sub

End Class
