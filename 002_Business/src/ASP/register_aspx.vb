Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors

Namespace Global.ASP
''' <summary>
''' Request handler for ~/Register.aspx that extends Business.Register. It builds a master-page
''' content region with a script manager that references WebService.asmx and a rounded panel holding
''' the registration form. The form's DevExpress editors validate input in the browser, partly
''' through asynchronous calls to that service.
''' </summary>
Public Class register_aspx
    Inherits Business.Register
    Implements System.Web.IHttpHandler

    ''' <summary>
    ''' Guards the one-time setup in the constructor; every later instance then reuses the shared
    ''' fields.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the page's string resource; FrameworkInitialize points each instance at it before the
    ''' builders cut literal markup out of it.
    ''' </summary>
    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Built on the first constructor run and passed to InitOutputCache on every request.
    ''' </summary>
    Private Shared __outputCacheSettings As OutputCacheParameters

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Register.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The upper bound 5 gives six entries, 0 through 5; adding a file means raising it.
            Dim dependencies As String() = New String(5) {}
            dependencies(0) = "~/Register.aspx"
            dependencies(1) = "~/Control/UserStatus.ascx"
            dependencies(2) = "~/Control/UserStatus.ascx.cs"
            dependencies(3) = "~/MasterPage.master"
            dependencies(4) = "~/MasterPage.master.cs"
            dependencies(5) = "~/Register.aspx.cs"
            ' If any listed file changes, the framework treats the page as out of date.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        If __outputCacheSettings Is Nothing Then
            Dim cacheSettings As New OutputCacheParameters()
            ' Duration is in seconds, so a cached copy is kept for up to 1000 seconds.
            cacheSettings.Duration = 1000
            ' This is the same key the login page uses, and global_asax.GetVaryByCustomString
            ' resolves it. A POST is never served from the cache, and anonymous visitors share the
            ' "None" entry. An admin gets a random key, and any other user gets a copy keyed by
            ' name.
            cacheSettings.VaryByCustom = "UserName"
            ' With no VaryByParam, query string and form values do not split cache entries.
            cacheSettings.VaryByParam = Nothing
            __outputCacheSettings = cacheSettings
        End If
    End Sub

    Private Function __BuildControlWebServiceReference() As ServiceReference
        Dim ctrl As New ServiceReference()
        ' InlineScript writes the service's JavaScript proxy into the page itself. The proxy gives
        ' client code the global WebService object whose HaveUser and HaveEmail methods the
        ' validation handlers below call.
        ctrl.InlineScript = True
        ctrl.Path = "~/WebService.asmx"
        Return ctrl
    End Function

    Private Sub __BuildControlScriptServices(ByVal __ctrl As ServiceReferenceCollection)
        Dim reference As ServiceReference = __BuildControlWebServiceReference()
        __ctrl.Add(reference)
    End Sub

    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As New ScriptManager()
        ScriptManager1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "ScriptManager1"
        ' Registers WebService.asmx with this manager so the proxy is emitted when the page
        ' renders.
        __BuildControlScriptServices(ctrl.Services)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel11() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel11 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel11"
        ctrl.Text = "用户基本信息"
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        ' Bold full-width text serves as the heading of the first section of the form.
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel2() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel2"
        ctrl.Text = "用户名："
        Return ctrl
    End Function

    Private Sub __BuildControlUserNameRequired(ByVal __ctrl As RequiredFieldValidationPattern)
        __ctrl.ErrorText = "请输入你的用户名！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlUserNameExpression(ByVal __ctrl As RegularExpressionValidationPattern)
        __ctrl.ErrorText = "输入正确的中文姓名！"
        ' Accepts one or more characters in the range U+4E00 to U+9FA5, optionally separated by
        ' whitespace. "张三" and "张 三" pass, while "张3" and "Zhang" fail; a leading space also
        ' fails, because the first character must be in the range.
        __ctrl.ValidationExpression = "^[\u4e00-\u9fa5](\s*[\u4e00-\u9fa5])*$"
    End Sub

    Private Sub __BuildControlUserNameValidation(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        ' When validation fails, focus moves to this editor.
        __ctrl.SetFocusOnError = True
        __BuildControlUserNameRequired(__ctrl.RequiredField)
        __BuildControlUserNameExpression(__ctrl.RegularExpression)
    End Sub

    Private Sub __BuildControlUserNameEvents(ByVal __ctrl As TextBoxClientSideEvents)
        ' Names shorter than two characters get "最少为两个中文！" and are marked invalid. Otherwise the
        ' handler starts an asynchronous WebService.HaveUser call and returns without touching
        ' e.isValid, so OnJudgeUserSucceeded or CallBackFailue must give any verdict on the name.
        ' Both must exist as global functions in the page.
        __ctrl.Validation = "function(s, e) {" & vbCrLf & vbTab & "if(e.value.length<2)" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "e.errorText=""最少为两个中文！"";" & vbCrLf & vbTab & vbTab & "e.isValid=false;" & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "    WebService.HaveUser(e.value,OnJudgeUserSucceeded, CallBackFailue);" & vbCrLf & "}"
    End Sub

    Private Function __BuildControlASPxTextBox1() As ASPxTextBox
        Dim ctrl As New ASPxTextBox()
        ASPxTextBox1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox1"
        ctrl.Width = New Unit(170.0R, UnitType.Pixel)
        ' Combined with the client length check, a name runs from 2 to 4 characters: "王" (1) is
        ' rejected, "王小明" (3) goes on to the service check, and a fifth character cannot be typed.
        ctrl.MaxLength = 4
        ' ClientInstanceName becomes the editor's global JavaScript name, so client script reaches
        ' this box as userName; renaming it breaks such references.
        ctrl.ClientInstanceName = "userName"
        ' The required and pattern rules come from ValidationSettings, and the Validation client
        ' event adds the length and name checks on top.
        __BuildControlUserNameValidation(ctrl.ValidationSettings)
        __BuildControlUserNameEvents(ctrl.ClientSideEvents)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel3() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel3"
        ctrl.Text = "*请使用真实姓名（中文）！"
        ctrl.Width = New Unit(160.0R, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel4() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel4 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel4"
        ctrl.Text = "密   码："
        Return ctrl
    End Function

    Private Sub __BuildControlPasswordRequired(ByVal __ctrl As RequiredFieldValidationPattern)
        __ctrl.ErrorText = "请输入你的密码！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlPasswordValidation(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.SetFocusOnError = True
        ' The password has only the required rule on the editor; its length rule comes from the
        ' client event below.
        __BuildControlPasswordRequired(__ctrl.RequiredField)
    End Sub

    Private Sub __BuildControlPasswordEvents(ByVal __ctrl As TextBoxClientSideEvents)
        ' Passwords under six characters get "最小长为6！": "abc12" (5) is marked invalid and "abc123"
        ' (6) passes, and the handler leaves e.isValid as it was for longer input.
        __ctrl.Validation = "function(s, e) {" & vbCrLf & vbTab & "if(e.value.length<6)" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "e.errorText=""最小长为6！"";" & vbCrLf & vbTab & vbTab & "e.isValid=false;" & vbCrLf & vbTab & "}" & vbCrLf & "}"
    End Sub

    Private Function __BuildControlASPxTextBox2() As ASPxTextBox
        Dim ctrl As New ASPxTextBox()
        ASPxTextBox2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox2"
        ' Masks the typed characters.
        ctrl.Password = True
        ctrl.Width = New Unit(170.0R, UnitType.Pixel)
        ' The two password boxes get separate global names, password1 here and password2 for the
        ' confirmation box.
        ctrl.ClientInstanceName = "password1"
        __BuildControlPasswordValidation(ctrl.ValidationSettings)
        __BuildControlPasswordEvents(ctrl.ClientSideEvents)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel5() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel5 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel5"
        ctrl.Text = "*最小长度为6"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel6() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel6 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel6"
        ctrl.Text = "确认密码："
        Return ctrl
    End Function

    Private Sub __BuildControlConfirmRequired(ByVal __ctrl As RequiredFieldValidationPattern)
        __ctrl.ErrorText = "请再次输入你的密码！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlConfirmValidation(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.SetFocusOnError = True
        __BuildControlConfirmRequired(__ctrl.RequiredField)
    End Sub

    Private Sub __BuildControlConfirmEvents(ByVal __ctrl As TextBoxClientSideEvents)
        ' Confirmation is left to a JudgePassword function that must exist in the page's script.
        ' It receives the event arguments, so it can set e.isValid and e.errorText itself.
        __ctrl.Validation = "function(s, e) {" & vbCrLf & vbTab & "JudgePassword(e);" & vbCrLf & "}"
    End Sub

    Private Function __BuildControlASPxTextBox3() As ASPxTextBox
        Dim ctrl As New ASPxTextBox()
        ASPxTextBox3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox3"
        ctrl.Password = True
        ctrl.Width = New Unit(170.0R, UnitType.Pixel)
        ' Gives the confirmation box the global name password2, separate from password1.
        ctrl.ClientInstanceName = "password2"
        __BuildControlConfirmValidation(ctrl.ValidationSettings)
        __BuildControlConfirmEvents(ctrl.ClientSideEvents)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel12() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel12 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel12"
        ctrl.Text = "*"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel10() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel10 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel10"
        ctrl.Text = "密码保护信息"
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel8() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel8 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel8"
        ctrl.Text = "安全提示问题："
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        Return ctrl
    End Function

    Private Sub __BuildControlQuestionRequired(ByVal __ctrl As RequiredFieldValidationPattern)
        ' The error text "不能为空！" is shared with the answer and e-mail fields.
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlQuestionValidation(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.SetFocusOnError = True
        __BuildControlQuestionRequired(__ctrl.RequiredField)
    End Sub

    Private Function __BuildControlQuestionItem1() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你的出生地是？"
        item.ValueString = "你的出生地是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem2() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你高中班主任的姓名是？"
        item.ValueString = "你高中班主任的姓名是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem3() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你父亲的姓名是？"
        item.ValueString = "你父亲的姓名是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem4() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你母亲的生日是？"
        item.ValueString = "你母亲的生日是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem5() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你父亲的生日？"
        item.ValueString = "你父亲的生日？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem6() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你配偶的姓名是？"
        item.ValueString = "你配偶的姓名是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem7() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你的学号（或工号）是？"
        item.ValueString = "你的学号（或工号）是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem8() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你配偶的职业？"
        item.ValueString = "你配偶的职业？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem9() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你母亲的职业是？"
        item.ValueString = "你母亲的职业是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem10() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你配偶的生日？"
        item.ValueString = "你配偶的生日？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem11() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你父亲的职业是？"
        item.ValueString = "你父亲的职业是？"
        Return item
    End Function

    Private Function __BuildControlQuestionItem12() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "你初中班主任姓名是？"
        item.ValueString = "你初中班主任姓名是？"
        Return item
    End Function

    ''' <summary>
    ''' Adds twelve questions in display order. Each item's value equals its text, so the chosen
    ''' question is posted back as its own wording, and editing the wording also changes the posted
    ''' value.
    ''' </summary>
    Private Sub __BuildControlQuestionItems(ByVal __ctrl As ListEditItemCollection)
        Dim item1 As ListEditItem = __BuildControlQuestionItem1()
        __ctrl.Add(item1)
        Dim item2 As ListEditItem = __BuildControlQuestionItem2()
        __ctrl.Add(item2)
        Dim item3 As ListEditItem = __BuildControlQuestionItem3()
        __ctrl.Add(item3)
        Dim item4 As ListEditItem = __BuildControlQuestionItem4()
        __ctrl.Add(item4)
        Dim item5 As ListEditItem = __BuildControlQuestionItem5()
        __ctrl.Add(item5)
        Dim item6 As ListEditItem = __BuildControlQuestionItem6()
        __ctrl.Add(item6)
        Dim item7 As ListEditItem = __BuildControlQuestionItem7()
        __ctrl.Add(item7)
        Dim item8 As ListEditItem = __BuildControlQuestionItem8()
        __ctrl.Add(item8)
        Dim item9 As ListEditItem = __BuildControlQuestionItem9()
        __ctrl.Add(item9)
        Dim item10 As ListEditItem = __BuildControlQuestionItem10()
        __ctrl.Add(item10)
        Dim item11 As ListEditItem = __BuildControlQuestionItem11()
        __ctrl.Add(item11)
        Dim item12 As ListEditItem = __BuildControlQuestionItem12()
        __ctrl.Add(item12)
    End Sub

    Private Function __BuildControlASPxComboBox1() As ASPxComboBox
        Dim ctrl As New ASPxComboBox()
        ASPxComboBox1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox1"
        ' DropDownList style restricts the value to one of the listed items; free text cannot be
        ' typed.
        ctrl.DropDownStyle = DropDownStyle.DropDownList
        ' Asks for index 0, the first item, "你的出生地是？"; __BuildControlQuestionItems adds the items
        ' afterwards.
        ctrl.SelectedIndex = 0
        ' Client script reaches the question list as ask.
        ctrl.ClientInstanceName = "ask"
        __BuildControlQuestionValidation(ctrl.ValidationSettings)
        __BuildControlQuestionItems(ctrl.Items)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel14() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel14 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel14"
        ctrl.Text = "*"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel9() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel9 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel9"
        ctrl.Text = "安全答案："
        Return ctrl
    End Function

    Private Sub __BuildControlAnswerRequired(ByVal __ctrl As RequiredFieldValidationPattern)
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlAnswerValidation(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.SetFocusOnError = True
        __BuildControlAnswerRequired(__ctrl.RequiredField)
    End Sub

    Private Function __BuildControlASPxTextBox5() As ASPxTextBox
        Dim ctrl As New ASPxTextBox()
        ASPxTextBox5 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox5"
        ctrl.Width = New Unit(170.0R, UnitType.Pixel)
        ' The answer box gets the global name answer and has only the required rule, with no
        ' client event.
        ctrl.ClientInstanceName = "answer"
        __BuildControlAnswerValidation(ctrl.ValidationSettings)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel15() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel15 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel15"
        ctrl.Text = "*"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel7() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel7 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel7"
        ctrl.Text = "电子邮件："
        Return ctrl
    End Function

    Private Sub __BuildControlEmailRequired(ByVal __ctrl As RequiredFieldValidationPattern)
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlEmailExpression(ByVal __ctrl As RegularExpressionValidationPattern)
        __ctrl.ErrorText = "邮箱格式错误！"
        ' The pattern expects word characters, optionally joined by - + . or ', then an @ and
        ' domain parts joined by - or ., then a dot and a final word. For example,
        ' "a.b@mail-x.com" matches, but "a@b" does not, because nothing after the @ contains a
        ' dot.
        __ctrl.ValidationExpression = "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*"
    End Sub

    Private Sub __BuildControlEmailValidation(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.SetFocusOnError = True
        __BuildControlEmailRequired(__ctrl.RequiredField)
        __BuildControlEmailExpression(__ctrl.RegularExpression)
    End Sub

    Private Sub __BuildControlEmailEvents(ByVal __ctrl As TextBoxClientSideEvents)
        ' Starts an asynchronous WebService.HaveEmail call and returns at once, leaving e.isValid
        ' unchanged. OnJudgeUserEmailSucceeded or CallBackFailue, both global functions the page
        ' must define, handle the reply.
        __ctrl.Validation = "function(s, e) {" & vbCrLf & vbTab & "WebService.HaveEmail(e.value,OnJudgeUserEmailSucceeded,CallBackFailue);" & vbCrLf & "}"
    End Sub

    Private Function __BuildControlASPxTextBox4() As ASPxTextBox
        Dim ctrl As New ASPxTextBox()
        ASPxTextBox4 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox4"
        ctrl.Width = New Unit(170.0R, UnitType.Pixel)
        ' Client script reaches the e-mail box as userEmail.
        ctrl.ClientInstanceName = "userEmail"
        __BuildControlEmailValidation(ctrl.ValidationSettings)
        __BuildControlEmailEvents(ctrl.ClientSideEvents)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel13() As ASPxLabel
        Dim ctrl As New ASPxLabel()
        ASPxLabel13 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel13"
        ctrl.Text = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Lays the form out as a 245-pixel, three-column table. Each row holds a label, an editor, and
    ''' a hint or "*" marker, and the section headings span all three columns. The literal fragments
    ''' open and close the cells between controls, so the order of calls is the render order.
    ''' </summary>
    Private Function __BuildControlPanelContent() As Global.DevExpress.Web.ASPxRoundPanel.PanelContent
        Dim content As New Global.DevExpress.Web.ASPxRoundPanel.PanelContent()
        content.ApplyStyleSheetSkin(Me)
        Dim parser As IParserAccessor = content
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <table style=""width: 245px"" id=""RegisterTable"" cellpadding=""5"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"" colspan=""3"" height=""25"">" & vbCrLf & "                "))
        Dim label11 As ASPxLabel = __BuildControlASPxLabel11()
        parser.AddParsedSubObject(label11)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"">" & vbCrLf & "                "))
        Dim label2 As ASPxLabel = __BuildControlASPxLabel2()
        parser.AddParsedSubObject(label2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td style=""width: 181px"">" & vbCrLf & "                "))
        Dim textBox1 As ASPxTextBox = __BuildControlASPxTextBox1()
        parser.AddParsedSubObject(textBox1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td align=""left"">" & vbCrLf & "                "))
        Dim label3 As ASPxLabel = __BuildControlASPxLabel3()
        parser.AddParsedSubObject(label3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"" style=""height: 41px"">" & vbCrLf & "                "))
        Dim label4 As ASPxLabel = __BuildControlASPxLabel4()
        parser.AddParsedSubObject(label4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td style=""height: 41px; width: 181px;"">" & vbCrLf & "                "))
        Dim textBox2 As ASPxTextBox = __BuildControlASPxTextBox2()
        parser.AddParsedSubObject(textBox2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td align=""left"" style=""height: 41px"">" & vbCrLf & "                "))
        Dim label5 As ASPxLabel = __BuildControlASPxLabel5()
        parser.AddParsedSubObject(label5)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"">" & vbCrLf & "                "))
        Dim label6 As ASPxLabel = __BuildControlASPxLabel6()
        parser.AddParsedSubObject(label6)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td style=""width: 181px"">" & vbCrLf & "                "))
        Dim textBox3 As ASPxTextBox = __BuildControlASPxTextBox3()
        parser.AddParsedSubObject(textBox3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td align=""left"">"))
        Dim label12 As ASPxLabel = __BuildControlASPxLabel12()
        parser.AddParsedSubObject(label12)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"" colspan=""3"" style=""height: 25px"">" & vbCrLf & "                "))
        Dim label10 As ASPxLabel = __BuildControlASPxLabel10()
        parser.AddParsedSubObject(label10)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"">" & vbCrLf & "                "))
        Dim label8 As ASPxLabel = __BuildControlASPxLabel8()
        parser.AddParsedSubObject(label8)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td style=""width: 181px"">" & vbCrLf & "                "))
        Dim comboBox1 As ASPxComboBox = __BuildControlASPxComboBox1()
        parser.AddParsedSubObject(comboBox1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td align=""left"">"))
        Dim label14 As ASPxLabel = __BuildControlASPxLabel14()
        parser.AddParsedSubObject(label14)
        ' Next to the marker, the literal adds the note "申请后不可更改！" beside the security question;
        ' the same note follows the answer box.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                申请后不可更改！</td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"">" & vbCrLf & "                "))
        Dim label9 As ASPxLabel = __BuildControlASPxLabel9()
        parser.AddParsedSubObject(label9)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td style=""width: 181px"">" & vbCrLf & "                "))
        Dim textBox5 As ASPxTextBox = __BuildControlASPxTextBox5()
        parser.AddParsedSubObject(textBox5)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td align=""left"">"))
        Dim label15 As ASPxLabel = __BuildControlASPxLabel15()
        parser.AddParsedSubObject(label15)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                申请后不可更改！</td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td align=""left"">" & vbCrLf & "                "))
        Dim label7 As ASPxLabel = __BuildControlASPxLabel7()
        parser.AddParsedSubObject(label7)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td style=""width: 181px"">" & vbCrLf & "                "))
        Dim textBox4 As ASPxTextBox = __BuildControlASPxTextBox4()
        parser.AddParsedSubObject(textBox4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td align=""left"">"))
        Dim label13 As ASPxLabel = __BuildControlASPxLabel13()
        parser.AddParsedSubObject(label13)
        ' Ends the panel content with a slice of the string resource, which needs the pointer set
        ' in FrameworkInitialize.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23910, 592, False))
        Return content
    End Function

    Private Sub __BuildControlPanelCollection(ByVal __ctrl As Global.DevExpress.Web.ASPxRoundPanel.PanelCollection)
        Dim content As Global.DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControlPanelContent()
        __ctrl.Add(content)
    End Sub

    Private Sub __BuildControlHeaderStyle(ByVal __ctrl As Global.DevExpress.Web.ASPxRoundPanel.HeaderStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.VerticalAlign = VerticalAlign.Middle
    End Sub

    Private Sub __BuildControlHeaderImage(ByVal __ctrl As Global.DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/img/png/32/user_add.png"
    End Sub

    ''' <summary>
    ''' Builds the panel titled "新用户注册", adds its single content block, then sets left and middle
    ''' header alignment and the header icon.
    ''' </summary>
    Private Function __BuildControlASPxRoundPanel1() As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
        Dim ctrl As New Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
        ASPxRoundPanel1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxRoundPanel1"
        ctrl.HeaderText = "新用户注册"
        __BuildControlPanelCollection(ctrl.PanelCollection)
        __BuildControlHeaderStyle(ctrl.HeaderStyle)
        __BuildControlHeaderImage(ctrl.HeaderImage)
        Return ctrl
    End Function

    ''' <summary>
    ''' The ScriptManager comes first, then a resource slice of markup, then the form panel. The
    ''' form's client validation calls WebService, whose proxy this ScriptManager emits, so the
    ''' manager has to stay in this region.
    ''' </summary>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim scriptManager As ScriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        ' Inserts a slice of the string resource between the script manager and the panel,
        ' rendered as it stands.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24502, 2673, False))
        Dim roundPanel As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel1()
        parser.AddParsedSubObject(roundPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf))
    End Sub

    ''' <summary>
    ''' MasterPageFile, Title and Theme are set before content is added; the ApplyStyleSheetSkin
    ''' calls in the builders take their skins from the "Glass" theme.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As register_aspx)
        __ctrl.MasterPageFile = "~/MasterPage.master"
        __ctrl.Title = "新用户注册"
        __ctrl.Theme = "Glass"
        InitializeCulture()
        ' Registers the content for the master page's ContentPlaceHolder1, which the master page
        ' must declare.
        AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs on every request in this order: first the resource pointer that the literal slices
    ''' depend on, then the control tree, the file dependencies, the output cache settings and
    ''' request validation.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        InitOutputCache(__outputCacheSettings)
        ' Turns on request validation, so reading form, query string or cookie values that look
        ' like markup raises an error.
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed value that identifies this page type to the framework.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1253595636
    End Function

    ''' <summary>
    ''' Implements IHttpHandler.ProcessRequest explicitly and defers to the base page pipeline.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext) Implements System.Web.IHttpHandler.ProcessRequest
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
