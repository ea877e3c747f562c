' On the first request, hides the link-editing panel from anonymous and non-admin users; on every
' postback, rebinds the link repeater.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class Control_SiteLinks
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not Page.IsPostBack) Then


            ' Only signed-in users in the admin role keep the edit panel visible.
            If (System.Web.Security.Membership.GetUser() Is Nothing) Then
                Panel_EditLink.Visible = False
            Else
                '除了管理员以外的用户，禁止编辑内容
                If Not (Roles.IsUserInRole(System.Web.Security.Membership.GetUser().UserName, "admin")) Then
                    Panel_EditLink.Visible = False
                End If
            End If
        Else
            Repeater1.DataBind() ' the links popup posts back when it closes: show the grid's changes
        End If
    End Sub

End Class
