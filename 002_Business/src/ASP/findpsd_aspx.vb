' Builds the control tree of a password-recovery page on top of the FindPsd base class. The tree
' is a master-page content block holding a script manager and an update panel, and the update
' panel wraps a round panel with a four-step wizard. FrameworkInitialize drives the work: it
' points the page at a shared string resource, then calls build methods that nest from the content
' template down to each wizard step and its text boxes, labels and buttons. Each control the base
' class uses is stored in its inherited field as it is created, and the wizard's next-button event
' is wired to a handler inherited from the base. Resource text, file dependencies and output-cache
' settings are prepared once per type in shared fields by the constructor and reused by every
' instance.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' The build methods below fill the fields inherited from FindPsd, so the base code works with the
''' same control instances that are rendered.
''' </summary>
Public Class findpsd_aspx
    Inherits FindPsd

    ''' <summary>
    ''' Set to True once the first instance has loaded the string resource and file dependencies, so
    ''' later instances skip that work; this flag and the three fields after it are shared by all
    ''' instances of the page.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource; every CreateResourceBasedLiteralControl call below cuts
    ''' markup out of it by offset and length, so it must be loaded before the tree is built.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the files the page depends on, handed to AddWrappedFileDependencies on every
    ''' request.
    ''' </summary>
    Private Shared __fileDependencies As Object
    ''' <summary>
    ''' Filled independently of the flag above, by the first constructor that finds it Nothing, and
    ''' passed to InitOutputCache on each request.
    ''' </summary>
    Private Shared __outputCacheSettings As OutputCacheParameters

    Public Sub New()
        ' Set on every instance, unlike the shared setup that follows.
        Me.AppRelativeVirtualPath = "~/FindPsd.aspx"
        If Not findpsd_aspx.__initialized Then
            findpsd_aspx.__stringResource = Me.ReadStringResource()
            ' Dim dependencies(5) declares six slots, indices 0 through 5, one for each file
            ' listed: the page, its user control, the master page and their code files.
            Dim dependencies(5) As String
            dependencies(0) = "~/FindPsd.aspx"
            dependencies(1) = "~/Control/UserStatus.ascx"
            dependencies(2) = "~/Control/UserStatus.ascx.cs"
            dependencies(3) = "~/MasterPage.master"
            dependencies(4) = "~/MasterPage.master.cs"
            dependencies(5) = "~/FindPsd.aspx.cs"
            findpsd_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is raised only after both shared fields are filled, so no instance skips
            ' setup while either field is still empty.
            findpsd_aspx.__initialized = True
        End If
        If findpsd_aspx.__outputCacheSettings Is Nothing Then
            Dim cacheSettings As New OutputCacheParameters()
            ' Duration is in seconds, so a cached rendering lives for 1000 seconds, about 16.7
            ' minutes.
            cacheSettings.Duration = 1000
            ' Cached copies are kept apart by whatever the application's GetVaryByCustomString
            ' returns for the key UserName; with VaryByParam set to Nothing, query and form values
            ' do not split the cache.
            cacheSettings.VaryByCustom = "UserName"
            cacheSettings.VaryByParam = Nothing
            findpsd_aspx.__outputCacheSettings = cacheSettings
        End If
    End Sub

    ''' <summary>
    ''' Built first inside the content and stored in ScriptManager1; it has to precede UpdatePanel1
    ''' in the tree, because an update panel needs a script manager that appears before it.
    ''' </summary>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As New ScriptManager()
        Me.ScriptManager1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    Private Function __BuildControlStartNextButton() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ' The skin is applied before ID and the other properties, so the values set explicitly
        ' afterwards override skin values; the same order is kept in every build method.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "StartNextButton"
        ' MoveNext is a command name the Wizard recognises, so clicking advances the wizard and
        ' raises NextButtonClick without a click handler of its own.
        ctrl.CommandName = "MoveNext"
        ctrl.Text = "下一步"
        Return ctrl
    End Function

    ''' <summary>
    ''' Runs through a CompiledTemplateBuilder each time the wizard instantiates its start
    ''' navigation area, filling the given container with whitespace literals around a newly built
    ''' next button.
    ''' </summary>
    Private Sub __BuildControlStartNavigationTemplate(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim nextButton As Button = Me.__BuildControlStartNextButton()
        parser.AddParsedSubObject(nextButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    Private Function __BuildControlStepPreviousButton() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "StepPreviousButton"
        ' Validation is off so the user can go back a step even when the required fields on the
        ' current step are empty.
        ctrl.CausesValidation = False
        ctrl.CommandName = "MovePrevious"
        ctrl.Text = "上一步"
        Return ctrl
    End Function

    Private Function __BuildControlStepNextButton() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "StepNextButton"
        ctrl.CommandName = "MoveNext"
        ctrl.Text = "下一步"
        Return ctrl
    End Function

    ''' <summary>
    ''' Navigation for the intermediate steps: a previous button, then a next button, separated only
    ''' by layout whitespace.
    ''' </summary>
    Private Sub __BuildControlStepNavigationTemplate(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim previousButton As Button = Me.__BuildControlStepPreviousButton()
        parser.AddParsedSubObject(previousButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim nextButton As Button = Me.__BuildControlStepNextButton()
        parser.AddParsedSubObject(nextButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    Private Function __BuildControlFinishPreviousButton() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "FinishPreviousButton"
        ctrl.CausesValidation = False
        ctrl.CommandName = "MovePrevious"
        ctrl.Text = "上一步"
        Return ctrl
    End Function

    Private Function __BuildControlFinishButton() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "FinishButton"
        ' MoveComplete ends the wizard; together with FinishDestinationPageUrl on Wizard1 it sends
        ' the browser to the login page.
        ctrl.CommandName = "MoveComplete"
        ctrl.Text = "完成"
        Return ctrl
    End Function

    Private Sub __BuildControlFinishNavigationTemplate(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim previousButton As Button = Me.__BuildControlFinishPreviousButton()
        parser.AddParsedSubObject(previousButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim finishButton As Button = Me.__BuildControlFinishButton()
        parser.AddParsedSubObject(finishButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    ''' <summary>
    ''' Marks the user-name box as required; ErrorText is the message DevExpress shows when the box
    ''' is left empty on validation.
    ''' </summary>
    Private Sub __BuildControlUserNameRequiredField(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "请输入用户名！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlUserNameValidationSettings(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControlUserNameRequiredField(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Stored in the inherited ASPxTextBox_UserName field before configuration, so the base class
    ''' can read what was typed in step 1.
    ''' </summary>
    Private Function __BuildControlASPxTextBox_UserName() As DevExpress.Web.ASPxEditors.ASPxTextBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
        Me.ASPxTextBox_UserName = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox_UserName"
        ctrl.Height = New Unit(16.0, UnitType.Pixel)
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Me.__BuildControlUserNameValidationSettings(ctrl.ValidationSettings)
        Return ctrl
    End Function

    ''' <summary>
    ''' Red, hidden and holding placeholder text, so it renders nothing until its Visible property
    ''' is set to True.
    ''' </summary>
    Private Function __BuildControlASPxLabel_Step1ErrorMsg() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        Me.ASPxLabel_Step1ErrorMsg = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_Step1ErrorMsg"
        ctrl.ForeColor = System.Drawing.Color.Red
        ctrl.Text = "ASPxLabel"
        ctrl.Visible = False
        ctrl.Width = New Unit(160.0, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Children are added in rendering order: a markup block from the string resource at offset
    ''' 20235 with length 842, the user-name box, literal table-cell markup, the error label and a
    ''' second resource block. Reordering these calls reorders the HTML.
    ''' </summary>
    Private Function __BuildControlStep1() As WizardStep
        Dim ctrl As New WizardStep()
        ctrl.Title = "Step 1"
        Dim parser As IParserAccessor = ctrl
        ' Reads from the resource pointer set in FrameworkInitialize, which is why that pointer
        ' must be set before __BuildControlTree runs.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20235, 842, False))
        Dim userNameBox As DevExpress.Web.ASPxEditors.ASPxTextBox = Me.__BuildControlASPxTextBox_UserName()
        parser.AddParsedSubObject(userNameBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    &nbsp;" & vbCrLf & "                                </td>" & vbCrLf & "                                <td align=""left"" colspan=""1"" style=""width: 1px; height: 21px"">" & vbCrLf & "                                    "))
        Dim errorLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel_Step1ErrorMsg()
        parser.AddParsedSubObject(errorLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21077, 455, True))
        Return ctrl
    End Function

    ''' <summary>
    ''' Stored in the inherited ASPxLabel_UserName field; like ASPxLabel_Ask below, its Text here is
    ''' only the initial placeholder.
    ''' </summary>
    Private Function __BuildControlASPxLabel_UserName() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        Me.ASPxLabel_UserName = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_UserName"
        ctrl.Text = "ASPxLabel"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_Ask() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        Me.ASPxLabel_Ask = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_Ask"
        ctrl.Text = "ASPxLabel"
        Return ctrl
    End Function

    Private Sub __BuildControlAnswerRequiredField(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "输入问题答案！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlAnswerValidationSettings(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControlAnswerRequiredField(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Answer box for step 2, stored in ASPxTextBox_Answer and made required by the validation
    ''' settings applied last.
    ''' </summary>
    Private Function __BuildControlASPxTextBox_Answer() As DevExpress.Web.ASPxEditors.ASPxTextBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
        Me.ASPxTextBox_Answer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox_Answer"
        ctrl.Width = New Unit(150.0, UnitType.Pixel)
        Me.__BuildControlAnswerValidationSettings(ctrl.ValidationSettings)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_Step2ErrorMsg() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        Me.ASPxLabel_Step2ErrorMsg = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_Step2ErrorMsg"
        ctrl.ForeColor = System.Drawing.Color.Red
        ctrl.Text = "ASPxLabel"
        ctrl.Visible = False
        ctrl.Width = New Unit(144.0, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' The resource blocks continue back to back from step 1: 20235 + 842 = 21077 and 21077 + 455 =
    ''' 21532, then 21532 + 803 = 22335 and 22335 + 368 = 22703. Each block starts where the
    ''' previous one ended, so changing one length shifts every later offset.
    ''' </summary>
    Private Function __BuildControlStep2() As WizardStep
        Dim ctrl As New WizardStep()
        ctrl.Title = "Step 2"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21532, 803, False))
        Dim userNameLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel_UserName()
        parser.AddParsedSubObject(userNameLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22335, 368, False))
        Dim askLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel_Ask()
        parser.AddParsedSubObject(askLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22703, 368, False))
        Dim answerBox As DevExpress.Web.ASPxEditors.ASPxTextBox = Me.__BuildControlASPxTextBox_Answer()
        parser.AddParsedSubObject(answerBox)
        ' Closes the answer row and opens a right-aligned full-width row, four columns, that holds
        ' the step 2 error label.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    &nbsp;</td>" & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                <td align=""right"" colspan=""4"" style=""height: 16px"">" & vbCrLf & "                                    &nbsp;"))
        Dim errorLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel_Step2ErrorMsg()
        parser.AddParsedSubObject(errorLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    "))
        Return ctrl
    End Function

    Private Sub __BuildControlPsdRequiredField(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "输入密码！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlPsdValidationSettings(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControlPsdRequiredField(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Password = True renders a masked input; the required-field rule comes from the validation
    ''' settings applied before return.
    ''' </summary>
    Private Function __BuildControlASPxTextBox_Psd() As DevExpress.Web.ASPxEditors.ASPxTextBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
        Me.ASPxTextBox_Psd = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox_Psd"
        ctrl.Width = New Unit(170.0, UnitType.Pixel)
        ctrl.Password = True
        Me.__BuildControlPsdValidationSettings(ctrl.ValidationSettings)
        Return ctrl
    End Function

    Private Sub __BuildControlPsd2RequiredField(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "再输入一次新密码！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControlPsd2ValidationSettings(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControlPsd2RequiredField(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Second masked entry for the new password, with its own required-field message so each box
    ''' reports separately.
    ''' </summary>
    Private Function __BuildControlASPxTextBox_Psd2() As DevExpress.Web.ASPxEditors.ASPxTextBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
        Me.ASPxTextBox_Psd2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox_Psd2"
        ctrl.HorizontalAlign = HorizontalAlign.Left
        ctrl.Width = New Unit(170.0, UnitType.Pixel)
        ctrl.Password = True
        Me.__BuildControlPsd2ValidationSettings(ctrl.ValidationSettings)
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden like the other error labels but with no fixed width, so it sizes to its text once
    ''' shown.
    ''' </summary>
    Private Function __BuildControlASPxLabel_Step3ErrorMsg() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        Me.ASPxLabel_Step3ErrorMsg = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_Step3ErrorMsg"
        ctrl.ForeColor = System.Drawing.Color.Red
        ctrl.Text = "ASPxLabel"
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Resource offsets keep running: 22703 + 368 = 23071 for the first block here, and 23071 + 510
    ''' = 23581 for the block between the two password boxes.
    ''' </summary>
    Private Function __BuildControlStep3() As WizardStep
        Dim ctrl As New WizardStep()
        ctrl.Title = "Step3"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23071, 510, False))
        Dim psdBox As DevExpress.Web.ASPxEditors.ASPxTextBox = Me.__BuildControlASPxTextBox_Psd()
        parser.AddParsedSubObject(psdBox)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23581, 329, False))
        Dim psd2Box As DevExpress.Web.ASPxEditors.ASPxTextBox = Me.__BuildControlASPxTextBox_Psd2()
        parser.AddParsedSubObject(psd2Box)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                <td align=""left"" colspan=""3"" style=""height: 18px"">" & vbCrLf & "                                    "))
        Dim errorLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel_Step3ErrorMsg()
        parser.AddParsedSubObject(errorLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    "))
        Return ctrl
    End Function

    Private Function __BuildControlASPxImage1() As DevExpress.Web.ASPxEditors.ASPxImage
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxImage()
        Me.ASPxImage1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxImage1"
        ctrl.ImageUrl = "~/img/alert.png"
        Return ctrl
    End Function

    ''' <summary>
    ''' Last step: an alert image and a fixed success message saying the password was changed, with
    ''' no inputs or validators.
    ''' </summary>
    Private Function __BuildControlStepOk() As WizardStep
        Dim ctrl As New WizardStep()
        ctrl.Title = "ok"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim image As DevExpress.Web.ASPxEditors.ASPxImage = Me.__BuildControlASPxImage1()
        parser.AddParsedSubObject(image)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        密码修改成功，请牢记！"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Steps are added in display order, giving index 0 to step 1 through index 3 to the success
    ''' step; inserting a step here shifts the index of every step after it.
    ''' </summary>
    Private Sub __BuildControlWizardSteps(ByVal __ctrl As WizardStepCollection)
        Dim step1 As WizardStep = Me.__BuildControlStep1()
        __ctrl.Add(step1)
        Dim step2 As WizardStep = Me.__BuildControlStep2()
        __ctrl.Add(step2)
        Dim step3 As WizardStep = Me.__BuildControlStep3()
        __ctrl.Add(step3)
        Dim stepOk As WizardStep = Me.__BuildControlStepOk()
        __ctrl.Add(stepOk)
    End Sub

    ''' <summary>
    ''' The three navigation templates are delegates, not controls, so their buttons are created
    ''' anew whenever the wizard builds its navigation area. With step types left at the default,
    ''' the first step gets the start template, the last the finish template and the middle two the
    ''' step template.
    ''' </summary>
    Private Function __BuildControlWizard1() As Wizard
        Dim ctrl As New Wizard()
        Me.Wizard1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.StartNavigationTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlStartNavigationTemplate))
        ctrl.StepNavigationTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlStepNavigationTemplate))
        ctrl.FinishNavigationTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlFinishNavigationTemplate))
        ctrl.ID = "Wizard1"
        ' Index 0 shows the user-name step first; the sidebar is hidden, so the buttons are the
        ' only way to move between steps.
        ctrl.ActiveStepIndex = 0
        ctrl.DisplaySideBar = False
        ctrl.Height = New Unit(151.0, UnitType.Pixel)
        ctrl.Width = New Unit(425.0, UnitType.Pixel)
        ctrl.FinishDestinationPageUrl = "~/Login.aspx"
        Me.__BuildControlWizardSteps(ctrl.WizardSteps)
        ' NextButtonClick fires for the MoveNext commands in the start and step templates; the
        ' handler is inherited from FindPsd.
        AddHandler ctrl.NextButtonClick, AddressOf Me.Wizard1_NextButtonClick
        Return ctrl
    End Function

    ''' <summary>
    ''' Single content item for the round panel: the wizard padded by whitespace and two
    ''' non-breaking spaces.
    ''' </summary>
    Private Function __BuildControlPanelContent() As DevExpress.Web.ASPxRoundPanel.PanelContent
        Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
        ctrl.ApplyStyleSheetSkin(Me)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim wizard As Wizard = Me.__BuildControlWizard1()
        parser.AddParsedSubObject(wizard)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;"))
        Return ctrl
    End Function

    Private Sub __BuildControlPanelCollection(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
        Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = Me.__BuildControlPanelContent()
        __ctrl.Add(content)
    End Sub

    Private Sub __BuildControlHeaderStyle(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.VerticalAlign = VerticalAlign.Middle
    End Sub

    Private Sub __BuildControlHeaderImage(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/img/png/32/key.png"
    End Sub

    ''' <summary>
    ''' Stored in ASPxRoundPanel1; the panel content, header alignment and header icon are filled
    ''' through its sub-objects after the basic properties are set.
    ''' </summary>
    Private Function __BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
        Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
        Me.ASPxRoundPanel1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxRoundPanel1"
        ctrl.HeaderText = "找回密码"
        ctrl.Width = New Unit(336.0, UnitType.Pixel)
        Me.__BuildControlPanelCollection(ctrl.PanelCollection)
        Me.__BuildControlHeaderStyle(ctrl.HeaderStyle)
        Me.__BuildControlHeaderImage(ctrl.HeaderImage)
        Return ctrl
    End Function

    Private Sub __BuildControlUpdatePanelContent(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "        "))
        Dim roundPanel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = Me.__BuildControlASPxRoundPanel1()
        parser.AddParsedSubObject(roundPanel)
    End Sub

    ''' <summary>
    ''' The content template is deferred: the round panel and wizard are built only when
    ''' UpdatePanel1 instantiates its contents, and postbacks from inside it can refresh this region
    ''' alone.
    ''' </summary>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        Me.UpdatePanel1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlUpdatePanelContent))
        ctrl.ID = "UpdatePanel1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Content for the master page's ContentPlaceHolder1, with line breaks spacing the panel below
    ''' the script manager.
    ''' </summary>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim scriptManager As ScriptManager = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    "))
        Dim updatePanel As UpdatePanel = Me.__BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' Master page, title and theme are set before any content is registered; MasterPageFile and
    ''' Theme can only be set this early in the page life cycle.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As findpsd_aspx)
        __ctrl.MasterPageFile = "~/MasterPage.master"
        __ctrl.Title = "密码找回"
        __ctrl.Theme = "Glass"
        Me.InitializeCulture()
        ' Registered as a template keyed by placeholder name, so the content is instantiated
        ' inside the master page instead of added directly to the page's controls.
        Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' Order matters: base initialisation first; the string resource pointer before the tree, since
    ''' resource literals read from it; then dependencies and output caching on the finished page.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(findpsd_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(findpsd_aspx.__fileDependencies)
        Me.InitOutputCache(findpsd_aspx.__outputCacheSettings)
        ' Turns on request validation, so later reads of form, query string and cookie values are
        ' checked for potentially dangerous markup.
        Me.Request.ValidateInput()
    End Sub

    Public Overrides Function GetTypeHashCode() As Integer
        Return 1887812019
    End Function

    ''' <summary>
    ''' Hands the request straight to the base page pipeline, which runs the life cycle that
    ''' triggers FrameworkInitialize.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
