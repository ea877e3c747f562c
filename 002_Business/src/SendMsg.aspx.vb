Partial Class user_SendMsg
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 传纸条：收信人由 ?name= 给出（用户信息卡片或留言的回复）
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The name comes straight from the query string, so it is HTML-encoded before it is shown.
        Label1.Text = HttpUtility.HtmlEncode(Request("name"))
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The recipient must exist. The lookup trims the name, but SendMsg below receives it as
        ' given.
        If String.IsNullOrEmpty(Request("name")) OrElse Membership.GetUser(Request("name").Trim()) Is Nothing Then
            ClientScript.RegisterStartupScript(Me.GetType(), "show", "<script>alert('没有此用户！');</script>")
        ElseIf TextBox1.Text.Trim() = String.Empty Then
            ClientScript.RegisterStartupScript(Me.GetType(), "show", "<script>alert('请输入纸条内容！');</script>")
        ElseIf UserInfoClass.SendMsg(Request("name"), TextBox1.Text) Then
            TextBox1.Text = String.Empty
            ClientScript.RegisterStartupScript(Me.GetType(), "show", "<script>alert('发送成功！');</script>")
        End If
    End Sub
End Class
