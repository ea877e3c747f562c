' Builds the control tree of the ~/user/ChangePsd.aspx page on top of Business.ChangePsd, and
' wires that base class's click handler to the save button. The constructor fills the shared
' string resource and dependency list once. FrameworkInitialize then points literal text at that
' resource, builds the tree and registers the dependencies, in that order. The tree starts at a
' content template for the master page's ContentPlaceHolder1 and leads to a two-tab page control.
' One tab holds a ChangePassword control inside an UpdatePanel. The other holds a panel with the
' password, a security question chosen from twelve, and its answer.
Imports Business
Imports System.Web.UI

Namespace Global.ASP
    Public Class user_changepsd_aspx
        Inherits Business.ChangePsd

        ''' <summary>
        ''' Shared by every instance, so only the first page object constructed in the application
        ''' domain reads the resource and builds the dependency list. Later instances reuse both.
        ''' </summary>
        Private Shared pageInitialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. The literal chunks in BuildControlPanel1 are cut from
        ''' it after FrameworkInitialize sets the resource pointer.
        ''' </summary>
        Private Shared pageStringResource As Object
        ''' <summary>
        ''' Wrapped form of the six paths listed in the constructor, handed to
        ''' AddWrappedFileDependencies on every request.
        ''' </summary>
        Private Shared pageFileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/user/ChangePsd.aspx"
            If Not pageInitialized Then
                pageStringResource = Me.ReadStringResource()
                ' Dim dependencies(5) gives indices 0 to 5, so the array holds six paths: this
                ' page, the UserStatus user control, the master page and the code file of each.
                Dim dependencies(5) As String
                dependencies(0) = "~/user/ChangePsd.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.vb"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.vb"
                dependencies(5) = "~/user/ChangePsd.aspx.vb"
                pageFileDependencies = GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
        End Sub

        Private Function BuildControlScriptManager1() As ScriptManager
            Dim manager As ScriptManager = New ScriptManager()
            ' Storing the control in the page field of the same name lets code in
            ' Business.ChangePsd reach it. Each builder below does the same with its own field.
            ScriptManager1 = manager
            manager.TemplateControl = Me
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        Private Function BuildControlChangePassword1() As System.Web.UI.WebControls.ChangePassword
            Dim passwordControl As System.Web.UI.WebControls.ChangePassword = New System.Web.UI.WebControls.ChangePassword()
            ChangePassword1 = passwordControl
            passwordControl.TemplateControl = Me
            ' The skin from the Glass theme set in BuildControlTree is applied before ID and size,
            ' so the explicit values set afterwards win over the skin's.
            passwordControl.ApplyStyleSheetSkin(Me)
            passwordControl.ID = "ChangePassword1"
            ' Width is a percentage of the UpdatePanel content, not a fixed size, so the control
            ' follows the 376-pixel page control it sits in.
            passwordControl.Width = New System.Web.UI.WebControls.Unit(92.0, System.Web.UI.WebControls.UnitType.Percentage)
            ' Cancel leads to the login page and Continue, shown after a successful change, leads
            ' to the home page. The empty title replaces the control's default heading.
            passwordControl.CancelDestinationPageUrl = "~/Login.aspx"
            passwordControl.ChangePasswordTitleText = ""
            passwordControl.ContinueDestinationPageUrl = "~/index.aspx"
            Return passwordControl
        End Function

        ''' <summary>
        ''' Body of UpdatePanel1's content template: it places the ChangePassword control between
        ''' two whitespace literals, so postbacks from that control can refresh only this region.
        ''' </summary>
        Private Sub BuildUpdatePanelContent(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim passwordControl As System.Web.UI.WebControls.ChangePassword = BuildControlChangePassword1()
            parser.AddParsedSubObject(passwordControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        End Sub

        Private Function BuildControlUpdatePanel1() As UpdatePanel
            Dim ajaxPanel As UpdatePanel = New UpdatePanel()
            UpdatePanel1 = ajaxPanel
            ' The template wraps a delegate, so BuildUpdatePanelContent, and with it the creation
            ' of ChangePassword1, runs when the panel instantiates its content, not at this line.
            ajaxPanel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildUpdatePanelContent))
            ajaxPanel.ID = "UpdatePanel1"
            Return ajaxPanel
        End Function

        Private Sub BuildPasswordTabControls(ByVal controls As ControlCollection)
            Dim ajaxPanel As UpdatePanel = BuildControlUpdatePanel1()
            controls.Add(ajaxPanel)
        End Sub

        Private Sub BuildPasswordTabImage(ByVal image As DevExpress.Web.ASPxClasses.ImageProperties)
            image.Url = "~/img/png/32/key.png"
        End Sub

        Private Function BuildPasswordTab() As DevExpress.Web.ASPxTabControl.TabPage
            Dim tab As DevExpress.Web.ASPxTabControl.TabPage = New DevExpress.Web.ASPxTabControl.TabPage()
            ' Caption reads "change password". This tab is added first in BuildTabPages, so it has
            ' index 0.
            tab.Text = "更改密码"
            BuildPasswordTabControls(tab.Controls)
            BuildPasswordTabImage(tab.TabImage)
            Return tab
        End Function

        ''' <summary>
        ''' Masked box for the current password. Button_SaveAskAnswer_Click reads its Text with
        ''' trailing spaces trimmed and passes it to the membership check.
        ''' </summary>
        Private Function BuildControlASPxTextBox_Psd() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As DevExpress.Web.ASPxEditors.ASPxTextBox = New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_Psd = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "ASPxTextBox_Psd"
            textBox.Width = New System.Web.UI.WebControls.Unit(170.0, System.Web.UI.WebControls.UnitType.Pixel)
            textBox.Password = True
            Return textBox
        End Function

        ''' <summary>
        ''' With IsRequired, an empty selection fails editor validation with the "cannot be empty"
        ''' text. SetFocusOnError in BuildAskValidationSettings then moves focus to the combo.
        ''' </summary>
        Private Sub BuildAskRequiredField(ByVal pattern As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
            pattern.ErrorText = "不能为空！"
            pattern.IsRequired = True
        End Sub

        Private Sub BuildAskValidationSettings(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            settings.SetFocusOnError = True
            BuildAskRequiredField(settings.RequiredField)
        End Sub

        ''' <summary>
        ''' Each question item uses the same string as text and value, so the combo's Text is the
        ''' question itself. That text is what the click handler stores as the password question.
        ''' </summary>
        Private Function BuildAskItem1() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你的出生地是？"
            item.ValueString = "你的出生地是？"
            Return item
        End Function

        Private Function BuildAskItem2() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你高中班主任的姓名是？"
            item.ValueString = "你高中班主任的姓名是？"
            Return item
        End Function

        Private Function BuildAskItem3() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你父亲的姓名是？"
            item.ValueString = "你父亲的姓名是？"
            Return item
        End Function

        Private Function BuildAskItem4() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你母亲的生日是？"
            item.ValueString = "你母亲的生日是？"
            Return item
        End Function

        Private Function BuildAskItem5() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你父亲的生日？"
            item.ValueString = "你父亲的生日？"
            Return item
        End Function

        Private Function BuildAskItem6() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你配偶的姓名是？"
            item.ValueString = "你配偶的姓名是？"
            Return item
        End Function

        Private Function BuildAskItem7() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你的学号（或工号）是？"
            item.ValueString = "你的学号（或工号）是？"
            Return item
        End Function

        Private Function BuildAskItem8() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你配偶的职业？"
            item.ValueString = "你配偶的职业？"
            Return item
        End Function

        Private Function BuildAskItem9() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你母亲的职业是？"
            item.ValueString = "你母亲的职业是？"
            Return item
        End Function

        Private Function BuildAskItem10() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你配偶的生日？"
            item.ValueString = "你配偶的生日？"
            Return item
        End Function

        Private Function BuildAskItem11() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你父亲的职业是？"
            item.ValueString = "你父亲的职业是？"
            Return item
        End Function

        Private Function BuildAskItem12() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "你初中班主任姓名是？"
            item.ValueString = "你初中班主任姓名是？"
            Return item
        End Function

        ''' <summary>
        ''' Adds the twelve questions in a fixed order. Position matters: SelectedIndex 0 on the
        ''' combo refers to the first item, the birthplace question.
        ''' </summary>
        Private Sub BuildAskItems(ByVal items As DevExpress.Web.ASPxEditors.ListEditItemCollection)
            Dim item1 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem1()
            items.Add(item1)
            Dim item2 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem2()
            items.Add(item2)
            Dim item3 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem3()
            items.Add(item3)
            Dim item4 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem4()
            items.Add(item4)
            Dim item5 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem5()
            items.Add(item5)
            Dim item6 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem6()
            items.Add(item6)
            Dim item7 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem7()
            items.Add(item7)
            Dim item8 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem8()
            items.Add(item8)
            Dim item9 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem9()
            items.Add(item9)
            Dim item10 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem10()
            items.Add(item10)
            Dim item11 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem11()
            items.Add(item11)
            Dim item12 As DevExpress.Web.ASPxEditors.ListEditItem = BuildAskItem12()
            items.Add(item12)
        End Sub

        Private Function BuildControlASPxComboBox_Ask() As DevExpress.Web.ASPxEditors.ASPxComboBox
            Dim combo As DevExpress.Web.ASPxEditors.ASPxComboBox = New DevExpress.Web.ASPxEditors.ASPxComboBox()
            ASPxComboBox_Ask = combo
            combo.ApplyStyleSheetSkin(Me)
            combo.ID = "ASPxComboBox_Ask"
            ' DropDownList allows no typed entry, so the combo's Text is one of the twelve
            ' questions or empty. The handler checks only the empty case.
            combo.DropDownStyle = DevExpress.Web.ASPxEditors.DropDownStyle.DropDownList
            combo.SelectedIndex = 0
            ' Client script can reach the combo through the global instance name "ask".
            combo.ClientInstanceName = "ask"
            combo.Width = New System.Web.UI.WebControls.Unit(170.0, System.Web.UI.WebControls.UnitType.Pixel)
            BuildAskValidationSettings(combo.ValidationSettings)
            BuildAskItems(combo.Items)
            Return combo
        End Function

        ''' <summary>
        ''' The answer box is not masked. The handler rejects it when it is empty after trailing
        ''' spaces are trimmed, and stores the trimmed text.
        ''' </summary>
        Private Function BuildControlASPxTextBox_Asnwer() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As DevExpress.Web.ASPxEditors.ASPxTextBox = New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_Asnwer = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "ASPxTextBox_Asnwer"
            textBox.Width = New System.Web.UI.WebControls.Unit(170.0, System.Web.UI.WebControls.UnitType.Pixel)
            Return textBox
        End Function

        Private Function BuildControlButton_SaveAskAnswer() As System.Web.UI.WebControls.Button
            Dim saveButton As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Button_SaveAskAnswer = saveButton
            saveButton.ApplyStyleSheetSkin(Me)
            saveButton.ID = "Button_SaveAskAnswer"
            saveButton.Text = "保存修改"
            ' The only server-side event wired in this class. The handler is declared in the base
            ' class and saves the question and answer.
            AddHandler saveButton.Click, AddressOf Button_SaveAskAnswer_Click
            Return saveButton
        End Function

        ''' <summary>
        ''' Static HTML comes from the page string resource in consecutive chunks.
        ''' Moving a control changes which chunk precedes it.
        ''' </summary>
        Private Function BuildControlPanel1() As System.Web.UI.WebControls.Panel
            Dim contentPanel As System.Web.UI.WebControls.Panel = New System.Web.UI.WebControls.Panel()
            Panel1 = contentPanel
            contentPanel.ApplyStyleSheetSkin(Me)
            contentPanel.ID = "Panel1"
            contentPanel.Height = New System.Web.UI.WebControls.Unit(150.0, System.Web.UI.WebControls.UnitType.Pixel)
            contentPanel.Width = New System.Web.UI.WebControls.Unit(100.0, System.Web.UI.WebControls.UnitType.Percentage)
            Dim parser As IParserAccessor = contentPanel
            ' Each chunk starts where the previous one ended: 11268+335=11603, 11603+472=12075,
            ' 12075+496=12571. Resizing one chunk therefore shifts every later offset.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11268, 335, False))
            Dim passwordBox As DevExpress.Web.ASPxEditors.ASPxTextBox = BuildControlASPxTextBox_Psd()
            parser.AddParsedSubObject(passwordBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11603, 472, False))
            Dim askCombo As DevExpress.Web.ASPxEditors.ASPxComboBox = BuildControlASPxComboBox_Ask()
            parser.AddParsedSubObject(askCombo)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12075, 496, False))
            Dim answerBox As DevExpress.Web.ASPxEditors.ASPxTextBox = BuildControlASPxTextBox_Asnwer()
            parser.AddParsedSubObject(answerBox)
            ' This is the last chunk read from the resource. The remaining closing markup after
            ' the button is an inline literal instead.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12571, 433, True))
            Dim saveButton As System.Web.UI.WebControls.Button = BuildControlButton_SaveAskAnswer()
            parser.AddParsedSubObject(saveButton)
            ' Closes the table cells, row and table whose opening tags come from the resource
            ' chunks above. Editing either side alone leaves the markup unbalanced.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 4px"">" & vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    "))
            Return contentPanel
        End Function

        Private Sub BuildQuestionTabControls(ByVal controls As ControlCollection)
            Dim contentPanel As System.Web.UI.WebControls.Panel = BuildControlPanel1()
            controls.Add(contentPanel)
        End Sub

        Private Function BuildQuestionTab() As DevExpress.Web.ASPxTabControl.TabPage
            Dim tab As DevExpress.Web.ASPxTabControl.TabPage = New DevExpress.Web.ASPxTabControl.TabPage()
            ' Caption reads "protection question and answer". Added second, so it has index 1.
            tab.Text = "保护问题及答案"
            BuildQuestionTabControls(tab.Controls)
            Return tab
        End Function

        ''' <summary>
        ''' Adding order fixes the tab indices: 0 is change password and 1 is the question tab.
        ''' ActiveTabIndex 0 in BuildControlASPxPageControl1 refers to this numbering.
        ''' </summary>
        Private Sub BuildTabPages(ByVal pages As DevExpress.Web.ASPxTabControl.TabPageCollection)
            Dim passwordTab As DevExpress.Web.ASPxTabControl.TabPage = BuildPasswordTab()
            pages.Add(passwordTab)
            Dim questionTab As DevExpress.Web.ASPxTabControl.TabPage = BuildQuestionTab()
            pages.Add(questionTab)
        End Sub

        Private Function BuildControlASPxPageControl1() As DevExpress.Web.ASPxTabControl.ASPxPageControl
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = New DevExpress.Web.ASPxTabControl.ASPxPageControl()
            ASPxPageControl1 = pageControl
            pageControl.TemplateControl = Me
            pageControl.ApplyStyleSheetSkin(Me)
            pageControl.ID = "ASPxPageControl1"
            pageControl.ActiveTabIndex = 0
            ' Fixed 376 by 150 pixels. Panel1 inside the question tab is also 150 pixels high, so
            ' taller content may not fit the tab.
            pageControl.Width = New System.Web.UI.WebControls.Unit(376.0, System.Web.UI.WebControls.UnitType.Pixel)
            pageControl.Height = New System.Web.UI.WebControls.Unit(150.0, System.Web.UI.WebControls.UnitType.Pixel)
            BuildTabPages(pageControl.TabPages)
            Return pageControl
        End Function

        Private Sub BuildControlContent1(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    "))
            ' Placing the ScriptManager before the page control puts it ahead of the UpdatePanel
            ' in the tree. An UpdatePanel needs a ScriptManager on the page.
            Dim manager As ScriptManager = BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    &nbsp;"))
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = BuildControlASPxPageControl1()
            parser.AddParsedSubObject(pageControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    &nbsp;" & vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' MasterPageFile and Theme may only be set up to PreInit, and FrameworkInitialize runs
        ''' before that. BuildControlContent1 runs later, when the master page instantiates the
        ''' ContentPlaceHolder1 template registered here.
        ''' </summary>
        Private Sub BuildControlTree(ByVal page As user_changepsd_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "修改密码"
            page.Theme = "Glass"
            InitializeCulture()
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before BuildControlTree. The resource-based literals in BuildControlPanel1
            ' read from the resource pointer set here, starting at offset 0.
            Me.SetStringResourcePointer(pageStringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(pageFileDependencies)
            ' Turns on request validation, so later reads of form, query string and cookie values
            ' are checked for markup.
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 355018301
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
