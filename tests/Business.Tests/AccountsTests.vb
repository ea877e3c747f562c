' J5-J9: registration (and its script service), login with the trial limits, logout, password and
' question changes, the find-password wizard, product registration and the unit name.
Public Class AccountsTests
    ''' <summary>
    ''' WebForms posts each control under its naming-container path joined by "$", and these
    ''' controls sit inside the master page's content placeholder.
    ''' </summary>
    Private Const Cp As String = "ctl00$ContentPlaceHolder1$"

    Private Shared Function Json(method As String, b As Browser, values As Object) As String
        ' The anonymous object's property names become the service method's parameter names. The
        ' result is lowercased so that a boolean "d" compares as "true" or "false".
        Return b.CallService(method, Text.Json.JsonSerializer.Serialize(values)).ToLowerInvariant()
    End Function

    <Fact>
    Public Sub RegisterPageChecksNamesLiveAndCreatesTheMember()
        Dim b As New Browser()
        Dim html = b.GetPage("Register.aspx")
        ' The page must carry the script-service proxy and call RegisterUser with its five fields
        ' in this order.
        Assert.Contains("Business.WebService.RegisterUser=", html)
        Assert.Contains("WebService.RegisterUser(userName.GetText(), password1.GetText(), ask.GetText(), answer.GetText(), userEmail.GetText()", html)
        Assert.Contains("onclick=""OnRegister()""", html)
        Dim name = Browser.UniqueName("注册")
        ' Both the name and the e-mail are free before registering and taken afterwards, which
        ' shows that the check reads live data.
        Assert.Equal("false", Json("HaveUser", b, New With {.username = name}))
        Assert.Equal("false", Json("HaveEmail", b, New With {.email = name & "@test.cn"}))
        Assert.Equal("true", Json("RegisterUser", b, New With {.username = name, .psd = "secret123", .ask = "你的出生地是？", .answer = "北京", .email = name & "@test.cn"}))
        Assert.Equal("true", Json("HaveUser", b, New With {.username = name}))
        Assert.Equal("true", Json("HaveEmail", b, New With {.email = name & "@test.cn"}))
        ' One registration writes a row into the site's [user] table and also creates the member,
        ' with its question, in the membership store.
        Assert.Equal(1L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [user] WHERE [姓名] = @p0", name))
        Assert.Equal("你的出生地是？", CStr(Browser.Sql("aspnetdb.sqlite", "SELECT PasswordQuestion FROM Users WHERE Username = @p0", name)))
    End Sub

    <Fact>
    Public Sub RegisterRefusesTakenNameAndShortPassword()
        Dim b As New Browser()
        Dim taken = b.Register("r")
        ' A taken name is refused even when the e-mail is new.
        Assert.Equal("false", Json("RegisterUser", b, New With {.username = taken, .psd = "secret123", .ask = "q", .answer = "a", .email = Browser.UniqueName("e") & "@test.cn"}))
        Dim shortOne = Browser.UniqueName("s")
        ' A five-character password is refused, while "secret123" is accepted elsewhere. The next
        ' two checks show that nothing was created in either store.
        Assert.Equal("false", Json("RegisterUser", b, New With {.username = shortOne, .psd = "abc12", .ask = "q", .answer = "a", .email = shortOne & "@test.cn"}))
        Assert.Equal("false", Json("HaveUser", b, New With {.username = shortOne}))
        Assert.Equal(0L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [user] WHERE [姓名] = @p0", shortOne))
        Assert.Equal(1L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [user] WHERE [姓名] = @p0", taken))
    End Sub

    <Fact>
    Public Sub MemberLogsInAndOutThroughTheLoginStatus()
        Dim b As New Browser()
        b.NewMember("l")
        b.GetPage("RegisterPage.aspx")
        Assert.Contains("注销", b.Html)
        ' The LoginStatus link is rendered as __doPostBack with HTML-encoded quotes. The regex
        ' pulls out the control's unique name and posts it as __EVENTTARGET.
        b.PostBack(Nothing, Regex.Match(b.Html, "__doPostBack\(&#39;(ctl00\$LoginStatus1\$\w+)&#39;").Groups(1).Value)
        b.GetPage("RegisterPage.aspx")
        Assert.DoesNotContain("注销", b.Html)
        b.GetPage("user/ChangePsd.aspx")
        ' Url is the final path after automatic redirects, so after logout a member page ends up
        ' on Login.aspx.
        Assert.EndsWith("/Login.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub LoginRefusesAWrongPassword()
        Dim b As New Browser()
        Dim name = b.Register("w")
        ' Every member is marked offline so that the online-user limit does not redirect to
        ' message.aspx before the password is checked.
        Browser.Sql("aspnetdb.sqlite", "UPDATE Users SET LastActivityDate = '2000-01-01 00:00:00'")
        b.GetPage("Login.aspx")
        b.PostBack(New Dictionary(Of String, String) From {{Cp & "Login1$UserName", name}, {Cp & "Login1$Password", "wrong99"}, {Cp & "Login1$LoginButton", "登录"}})
        Assert.EndsWith("/Login.aspx", b.Url)
        Assert.Contains("Your login attempt was not successful", b.Html)
    End Sub

    <Fact>
    Public Sub LoginPageSendsToMessageWhileThreeMembersAreOnline()
        Dim b As New Browser()
        ' This reaches Login.aspx while three members are marked online.
        b.GetWhileThreeMembersOnline("Login.aspx")
        Assert.EndsWith("/message.aspx", b.Url, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("在线用户数不能超过3人", b.Html)
    End Sub

    <Fact>
    Public Sub LoginPageSendsToMessageWhenTheTrialHasExpired()
        Dim b As New Browser()
        Dim index = IO.Path.Combine(Browser.SiteRoot, "index.aspx")
        Dim written = IO.File.GetLastWriteTime(index)
        ' Members are marked offline so that only the backdated index.aspx write time can cause
        ' the redirect.
        Browser.Sql("aspnetdb.sqlite", "UPDATE Users SET LastActivityDate = '2000-01-01 00:00:00'")
        Try
            IO.File.SetLastWriteTime(index, DateTime.Now.AddDays(-31))
            b.GetPage("Login.aspx")
        Finally
            ' The original write time is restored in Finally, so later tests see the real date
            ' even if the request fails.
            IO.File.SetLastWriteTime(index, written)
        End Try
        Assert.EndsWith("/message.aspx", b.Url, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("使用期限已到", b.Html)
    End Sub

    <Fact>
    Public Sub MemberChangesPassword()
        Dim b As New Browser()
        Dim name = b.NewMember("p")
        b.GetPage("user/ChangePsd.aspx")
        ' The ChangePassword control's fields sit one naming container deeper than the Login
        ' control's.
        Dim box = Cp & "ChangePassword1$ChangePasswordContainerID$"
        b.PostBack(New Dictionary(Of String, String) From {{box & "CurrentPassword", "secret123"}, {box & "NewPassword", "newpass456"}, {box & "ConfirmNewPassword", "newpass456"}, {box & "ChangePasswordPushButton", "Change Password"}})
        Dim other As New Browser()
        ' A fresh Browser has its own cookies, and Login asserts success, so the new password is
        ' proved to work on its own.
        other.Login(name, "newpass456")
    End Sub

    <Fact>
    Public Sub ChangePasswordRefusesWrongCurrentAndShortNewPassword()
        Dim b As New Browser()
        Dim name = b.NewMember("q")
        Dim box = Cp & "ChangePassword1$ChangePasswordContainerID$"
        ' The first pair has a wrong current password and the second a too-short new one; both
        ' produce the same message.
        For Each pair In {New String() {"wrong99", "newpass456"}, New String() {"secret123", "abc"}}
            b.GetPage("user/ChangePsd.aspx")
            b.PostBack(New Dictionary(Of String, String) From {{box & "CurrentPassword", pair(0)}, {box & "NewPassword", pair(1)}, {box & "ConfirmNewPassword", pair(1)}, {box & "ChangePasswordPushButton", "Change Password"}})
            Assert.Contains("Password incorrect or New Password invalid", b.Html)
        Next
        Dim other As New Browser()
        ' After both refusals the original password still logs in.
        other.Login(name, "secret123")
    End Sub

    <Fact>
    Public Sub QuestionTabAlertsEmptyFieldsThenSavesQuestionAndAnswer()
        Dim b As New Browser()
        Dim name = b.NewMember("a")
        ' The page is reloaded before each post so the postback carries fresh hidden fields; the
        ' lambda returns the response HTML.
        Dim save = Function(psd As String, ask As String, answer As String)
                       b.GetPage("user/ChangePsd.aspx")
                       Return b.PostBack(New Dictionary(Of String, String) From {{Cp & "ASPxTextBox_Psd", psd}, {Cp & "ASPxComboBox_Ask", ask}, {Cp & "ASPxTextBox_Asnwer", answer}, {Cp & "Button_SaveAskAnswer", "保存修改"}})
                   End Function
        ' A single space counts as an empty password. Each case has exactly one faulty field, so
        ' each alert names that field.
        Assert.Contains("alert('密码不能为空！')", save(" ", "你父亲的职业是？", "医生"))
        Assert.Contains("alert('答案不能为空！')", save("secret123", "你父亲的职业是？", ""))
        Assert.Contains("alert('问题不能为空！')", save("secret123", "", "医生"))
        Assert.Contains("alert('密码错误！')", save("wrong99", "你父亲的职业是？", "医生"))
        Assert.Contains("alert('修改成功！')", save("secret123", "你父亲的职业是？", "医生"))
        ' The new question is stored in the membership store, not only shown on the page.
        Assert.Equal("你父亲的职业是？", CStr(Browser.Sql("aspnetdb.sqlite", "SELECT PasswordQuestion FROM Users WHERE Username = @p0", name)))
    End Sub

    Private Shared Function Step1(b As Browser, name As String) As String
        ' Each call starts the wizard anew by reloading FindPsd.aspx, then submits the name
        ' through the start step's Next button.
        b.GetPage("FindPsd.aspx")
        Return b.PostBack(New Dictionary(Of String, String) From {{Cp & "Wizard1$ASPxTextBox_UserName", name}, {Cp & "Wizard1$StartNavigationTemplateContainerID$StartNextButton", "下一步"}})
    End Function

    Private Shared Function NextStep(b As Browser, fields As Dictionary(Of String, String)) As String
        ' The caller's dictionary is changed in place to add the middle step's Next button.
        fields(Cp & "Wizard1$StepNavigationTemplateContainerID$StepNextButton") = "下一步"
        Return b.PostBack(fields)
    End Function

    <Fact>
    Public Sub FindPasswordWizardSetsANewPasswordFromTheRightAnswer()
        Dim b As New Browser()
        Dim name = b.Register("f")
        ' Register gives every member the question "q", which step 2 shows as text.
        Assert.Contains(">q<", Step1(b, name))
        NextStep(b, New Dictionary(Of String, String) From {{Cp & "Wizard1$ASPxTextBox_Answer", "a"}})
        ' TryLogin in a separate browser uses the default "secret123", so a correct answer alone
        ' must leave the old password valid.
        Assert.True(New Browser().TryLogin(name), "the password changed before the new one was given")
        Assert.Contains("密码修改成功", NextStep(b, New Dictionary(Of String, String) From {{Cp & "Wizard1$ASPxTextBox_Psd", "found789"}, {Cp & "Wizard1$ASPxTextBox_Psd2", "found789"}}))
        b.Login(name, "found789")
    End Sub

    <Fact>
    Public Sub FindPasswordRefusesUnknownNameWrongAnswerAndUnequalPasswords()
        Dim b As New Browser()
        ' An unknown name is refused at the first step.
        Assert.Contains("请录入正确的用户名！", Step1(b, Browser.UniqueName("none")))
        Dim name = b.Register("g")
        Step1(b, name)
        Dim html = NextStep(b, New Dictionary(Of String, String) From {{Cp & "Wizard1$ASPxTextBox_Answer", "wrong"}})
        Assert.Contains("问题答案错误！", html)
        ' The answer box is still in the page, so the wizard stays on the question step after a
        ' wrong answer.
        Assert.Contains(Cp & "Wizard1$ASPxTextBox_Answer", html)
        NextStep(b, New Dictionary(Of String, String) From {{Cp & "Wizard1$ASPxTextBox_Answer", "a"}})
        html = NextStep(b, New Dictionary(Of String, String) From {{Cp & "Wizard1$ASPxTextBox_Psd", "found789"}, {Cp & "Wizard1$ASPxTextBox_Psd2", "other789"}})
        Assert.Contains("两次输入的密码不一致！", html)
    End Sub

    <Fact>
    Public Sub RegisterPageShowsTheUserCodeAndRefusesShortAndWrongKeys()
        Dim b As New Browser()
        b.GetPage("RegisterPage.aspx")
        ' The user code is read from the text box's value attribute and has to match the 5-5-5-5
        ' hex form that key.getUserCode builds.
        Dim code = Browser.Attr(Regex.Match(b.Html, "<input[^>]*ASPxTextBox_UserCode""[^>]*>").Value, "value")
        Assert.Matches("^[0-9A-F]{5}(-[0-9A-F]{5}){3}$", code)
        ' The same text fills all four key boxes.
        Dim keys = Function(k As String) New Dictionary(Of String, String) From {{Cp & "ASPxTextBox_Key1", k}, {Cp & "ASPxTextBox_Key2", k}, {Cp & "ASPxTextBox_Key3", k}, {Cp & "ASPxTextBox_Key4", k}, {Cp & "Button1", "注  册"}}
        ' Four characters per box is treated as incomplete; five per box passes that check and
        ' then fails the key check.
        Assert.Contains("alert('请输入完整的注册码！')", b.PostBack(keys("ABCD")))
        Assert.Contains("alert('注册码错误！请仔细检查注册码，并正确输入！')", b.PostBack(keys("ABCDE")))
        ' Convert.ToString turns a NULL SN into "", so this holds whether the column was never set
        ' or was left empty.
        Assert.Equal("", Convert.ToString(Browser.Sql("ShiTi.db", "SELECT [SN] FROM [SysInfo] WHERE [ID] = 1")))
    End Sub

    <Fact>
    Public Sub AdminSavesTheUnitNameAndBlankIsRefused()
        Dim b As New Browser()
        Dim name = b.Register("d")
        ' The role is added before this browser logs in.
        Browser.MakeAdmin(name)
        b.Login(name)
        b.GetPage("admin/SetDaiWeiName.aspx")
        Dim unit = Browser.UniqueName("单位")
        ' A name of two spaces counts as blank.
        Assert.Contains("alert('名称不能为空！')", b.PostBack(New Dictionary(Of String, String) From {{Cp & "ASPxTextBox1", "  "}, {Cp & "Button1", "更新"}}))
        Assert.Contains("alert('更新成功!')", b.PostBack(New Dictionary(Of String, String) From {{Cp & "ASPxTextBox1", unit}, {Cp & "Button1", "更新"}}))
        Assert.Equal(unit, CStr(Browser.Sql("ShiTi.db", "SELECT [AppName] FROM [SysInfo] WHERE [ID] = 1")))
        ' Reloading the page shows the saved name in the text box.
        Assert.Contains("value=""" & unit & """", b.GetPage("admin/SetDaiWeiName.aspx"))
    End Sub
End Class
