' Handles product registration. On load, the form is locked with a notice if the SN.GetDbSn value
' passes bIsRightCode, and otherwise it shows getUserCode. On click, the four key groups are
' joined, checked, and then saved via SN.SetDbSn.
Imports shiti

Public Class RegisterPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Runs on every load, postbacks included, before Button1_Click, and an empty stored value
    ''' skips the check.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sK As New shiti.key
        Dim sNum As String = SN.GetDbSn
        If Not String.IsNullOrEmpty(sNum) Then
            If sK.bIsRightCode(sNum) Then
                ASPxTextBox_UserCode.Enabled = False
                ASPxTextBox_Key1.Enabled = False
                ASPxTextBox_Key2.Enabled = False
                ASPxTextBox_Key3.Enabled = False
                ASPxTextBox_Key4.Enabled = False
                Button1.Enabled = False
                ClientScript.RegisterStartupScript(Me.GetType(), "msg", "<script>alert('已注册！');</script>")
                Return
            End If

        End If
        ASPxTextBox_UserCode.Text = sK.getUserCode
    End Sub
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sRe As String = ""
        Dim sKey As String = ASPxTextBox_Key1.Text & "-" & ASPxTextBox_Key2.Text & "-" & ASPxTextBox_Key3.Text & "-" & ASPxTextBox_Key4.Text
        ' Four full groups plus three hyphens give 5×4+3 = 23, while one short group gives 22 and
        ' is reported as incomplete.
        If sKey.Length <> 23 Then
            sRe = "请输入完整的注册码！"
        Else
            Dim sK As New shiti.key
            If sK.bIsRightCode(sKey) Then
                If SN.SetDbSn(sKey) Then
                    sRe = "注册成功!" & vbTab & "感谢您使用锐智产品！"
                Else
                    sRe = "请重试！"
                End If
            Else
                sRe = "注册码错误！请仔细检查注册码，并正确输入！"
            End If
        End If
        ' The key "msg2" keeps this alert separate from Page_Load's "msg".
        ClientScript.RegisterStartupScript(Me.GetType(), "msg2", "<script>alert('" & sRe & "');</script>")
    End Sub
End Class
