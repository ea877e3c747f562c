' A three-step password recovery wizard. Step 1 checks that the user name exists and shows its
' security question. Step 2 checks the answer through the membership provider. Step 3 resets the
' password and sets the new one. Each failed check sets e.Cancel, which keeps the wizard on its
' current step and shows the message in that step's error label.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.Security


''' <summary>
''' FindPsd 的摘要说明
''' </summary>
Partial Public Class FindPsd
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub Wizard1_NextButtonClick(sender As Object, e As System.Web.UI.WebControls.WizardNavigationEventArgs)
        '第一步校验用户名
        If e.NextStepIndex = 1 Then
            ' TrimEnd means a name made only of spaces counts as empty and is rejected.
            If (String.IsNullOrEmpty(ASPxTextBox_UserName.Text.TrimEnd)) Then
                ASPxLabel_Step1ErrorMsg.Visible = True
                ASPxLabel_Step1ErrorMsg.Text = "请输入用户名！"
                e.Cancel = True
                Return
            End If

            Dim oUser As MembershipUser = Membership.GetUser(ASPxTextBox_UserName.Text)
            If oUser Is Nothing Then
                ASPxLabel_Step1ErrorMsg.Visible = True
                ASPxLabel_Step1ErrorMsg.Text = "请录入正确的用户名！"
                e.Cancel = True
                Return
            End If

            ASPxLabel_UserName.Text = ASPxTextBox_UserName.Text.TrimEnd
            ' This looks up the user a second time by the trimmed name and shows its password
            ' question on the next step.
            ASPxLabel_Ask.Text = Membership.GetUser(ASPxTextBox_UserName.Text.TrimEnd).PasswordQuestion
            ASPxLabel_Step1ErrorMsg.Visible = False
            e.Cancel = False
            Return
        End If

        '第二步校验问题答案
        If e.NextStepIndex = 2 Then

            If (String.IsNullOrEmpty(ASPxTextBox_Answer.Text)) Then
                ASPxLabel_Step2ErrorMsg.Visible = True
                ASPxLabel_Step2ErrorMsg.Text = "请输入正确的问题答案！"
                e.Cancel = True
                Return
            End If

            ' The answer is only checked here; the password changes at the next step. A wrong answer
            ' raises MembershipPasswordException, whose message is shown. Any other exception is not
            ' caught here.
            Try
                ' A False result is turned into MembershipPasswordException, so the wrong-answer
                ' path and the provider's own exception both reach the same catch. If the
                ' configured provider is not an OnlineMembershipProvider, the cast throws
                ' InvalidCastException.
                If Not CType(Membership.Provider, OnlineMembershipProvider).CheckPasswordAnswer(ASPxTextBox_UserName.Text.TrimEnd, ASPxTextBox_Answer.Text.TrimEnd) Then Throw New MembershipPasswordException("问题答案错误！")
            Catch ex As MembershipPasswordException
                ASPxLabel_Step2ErrorMsg.Visible = True
                ASPxLabel_Step2ErrorMsg.Text = ex.Message
                e.Cancel = True
            End Try

            ' The error label is hidden only when the answer passed.
            If e.Cancel = False Then
                ASPxLabel_Step2ErrorMsg.Visible = False
            End If
            Return

        End If

        '第三步重置成新密码
        If e.NextStepIndex = 3 Then
            If (String.IsNullOrEmpty(ASPxTextBox_Psd.Text)) Then
                ASPxLabel_Step3ErrorMsg.Visible = True
                ASPxLabel_Step3ErrorMsg.Text = "请输入请密码！"
                e.Cancel = True
                Return
            End If

            ' Both entries are trimmed before they are compared, so "abc " and "abc" count as a
            ' match.
            If ASPxTextBox_Psd.Text.TrimEnd <> ASPxTextBox_Psd2.Text.TrimEnd Then
                ASPxLabel_Step3ErrorMsg.Visible = True
                ASPxLabel_Step3ErrorMsg.Text = "两次输入的密码不一致！"
                e.Cancel = True
                Return
            End If
            Dim passwordChanged As Boolean = False
            Try
                Dim sUser As String = ASPxTextBox_UserName.Text.TrimEnd
                Dim sAnswer As String = ASPxTextBox_Answer.Text.TrimEnd
                Dim sNewPsd As String = ASPxTextBox_Psd.Text.TrimEnd
                ' ResetPassword(sAnswer) returns a newly generated password. That value is then
                ' passed to ChangePassword as the old password, which replaces it with sNewPsd.
                passwordChanged = Membership.GetUser(sUser).ChangePassword(Membership.GetUser(sUser).ResetPassword(sAnswer), sNewPsd)

            Catch ex As Exception
                ' Any failure here shows the exception message and keeps the wizard on this step,
                ' including a rejected answer or a new password that the provider refuses.
                ASPxLabel_Step3ErrorMsg.Visible = True
                ASPxLabel_Step3ErrorMsg.Text = ex.Message
                e.Cancel = True
            Finally
                ' This runs after either the success path or the catch. The label is cleared only
                ' when ChangePassword reported True.
                If passwordChanged = True Then
                    e.Cancel = False
                    ASPxLabel_Step3ErrorMsg.Visible = False
                End If
            End Try

        End If
    End Sub
End Class
