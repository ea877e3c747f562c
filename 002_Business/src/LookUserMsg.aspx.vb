Imports System.Web.Security
Imports System.Data.SqlClient
Imports DevExpress.Web.ASPxTabControl
Imports System.Web.UI.WebControls
Partial Class user_LookUserMsg
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The tab and filter are set only on first load, so postbacks such as a delete keep the
        ' existing state.
        If (Page.IsPostBack = False) Then
            Dim pageControl As ASPxPageControl
            ' The master page must hold a control with this ID, or the next line fails on a null
            ' reference.
            pageControl = Master.FindControl("ASPxPageControl1")
            pageControl.ActiveTabIndex = 1
            ' The list is filtered by the signed-in user's name; Membership.GetUser returns
            ' Nothing when no one is logged in, which would throw here.
            SqlDataSource1.SelectParameters("姓名").DefaultValue = Membership.GetUser().UserName

        End If
    End Sub
    Protected Sub OnDeleteMsg(ByVal sender As Object, ByVal e As EventArgs)
        ' The message ID comes from the clicked LinkButton's CommandArgument.
        Dim btn As LinkButton = sender
        ' DeleteMsg either returns True or throws, so the alert appears after every delete that
        ' does not raise an error.
        If Me.DeleteMsg(btn.CommandArgument) = True Then
            ClientScript.RegisterStartupScript(Me.GetType(), "show", "<script>alert('删除成功！');</script>")
        End If
    End Sub
    Function DeleteMsg(ByVal id As String) As Boolean
        Try
            SqlDataSource1.DeleteParameters("ID").DefaultValue = id
            ' The delete command gets the current user's name along with the ID.
            SqlDataSource1.DeleteParameters("姓名").DefaultValue = Membership.GetUser().UserName
            SqlDataSource1.Delete()
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function
End Class
