' On first load only, filters SqlDataSource1 by the signed-in member's trimmed user name, passed
' as parameter "姓名", and hides ASPxGridView1's column headers.
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxGridView

Partial Class Control_LookUserInfo_Other
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            ' Precondition: a user must be signed in, since GetUser's result is dereferenced
            ' directly.
            SqlDataSource1.SelectParameters.Add(New Parameter("姓名", System.TypeCode.String, System.Web.Security.Membership.GetUser.UserName.Trim))
            ASPxGridView1.Settings.ShowColumnHeaders = False
        End If
    End Sub

End Class
