' Shows uploaded files in a grid; unless manager mode is set, rows are filtered to the signed-in
' member's user name and the second grid column is hidden.
Imports System.Web.Security
Imports DevExpress.Web.ASPxGridView
Imports DevExpress.Web.ASPxGridView.Rendering
Imports System.Web.UI.WebControls

Public Class Control_LookUpLoadFiles_My
    Inherits System.Web.UI.UserControl
    Private _IsManagerMode As Boolean
    Protected ASPxGridView1 As Global.DevExpress.Web.ASPxGridView.ASPxGridView
    Protected SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected ShowUserInfo1 As Global.ASP.control_showuserinfo_ascx
    ''' <summary>
    ''' Defaults to False, so the restricted view applies unless a parent sets this before Page_Load
    ''' runs.
    ''' </summary>
    Public WriteOnly Property IsManagerMode() As Boolean
        Set(ByVal value As Boolean)
            _IsManagerMode = value
        End Set
    End Property
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The filter is not kept between requests, so it is set on every load, postbacks included.
        If Not _IsManagerMode Then
            ' Doubling quotes keeps a name like O'Neil from breaking the expression; GetUser needs
            ' a signed-in member.
            Me.SqlDataSource1.FilterExpression = "上传者='" & Membership.GetUser.UserName.Replace("'", "''") & "'"
        End If
        If Not Page.IsPostBack Then
            If Not _IsManagerMode Then
                Me.ASPxGridView1.Columns(1).Visible = False
                Me.ASPxGridView1.DataBind()
            End If
        End If
    End Sub
End Class
