' Code-behind for the change-password page. On first load it selects tab 1 of ASPxPageControl1,
' found through the master page. The save handler checks the inputs, has the membership system
' store the signed-in user's new question and answer, and reports the outcome in a browser alert.
Imports System.Web.Security
Partial Class ChangePsd
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            Dim ctrl As DevExpress.Web.ASPxTabControl.ASPxPageControl = Master.FindControl("ASPxPageControl1")
            ctrl.ActiveTabIndex = 1
        End If
    End Sub

    Protected Sub Button_SaveAskAnswer_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Checks run in order: password, answer, question. The first empty one shows an alert and
        ' returns, so each path registers exactly one "show" script.
        If String.IsNullOrEmpty(ASPxTextBox_Psd.Text.TrimEnd()) Then
            ClientScript.RegisterStartupScript(Me.[GetType](), "show", "<script>alert('密码不能为空！');</script>")
            Return
        End If
        If String.IsNullOrEmpty(ASPxTextBox_Asnwer.Text.TrimEnd()) Then
            ClientScript.RegisterStartupScript(Me.[GetType](), "show", "<script>alert('答案不能为空！');</script>")
            Return
        End If

        If String.IsNullOrEmpty(ASPxComboBox_Ask.Text.TrimEnd()) Then
            ClientScript.RegisterStartupScript(Me.[GetType](), "show", "<script>alert('问题不能为空！');</script>")
            Return
        End If

        ' The membership provider verifies the password. A False result is reported as a wrong
        ' password.
        If Membership.GetUser().ChangePasswordQuestionAndAnswer(ASPxTextBox_Psd.Text.TrimEnd(), ASPxComboBox_Ask.Text, ASPxTextBox_Asnwer.Text.TrimEnd()) Then

            ClientScript.RegisterStartupScript(Me.[GetType](), "show", "<script>alert('修改成功！');</script>")
        Else
            ClientScript.RegisterStartupScript(Me.[GetType](), "show", "<script>alert('密码错误！');</script>")
        End If
    End Sub
End Class
