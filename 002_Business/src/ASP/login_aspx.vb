Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Request handler for ~/Login.aspx that extends Business.Login. Each instance builds, in code,
    ''' a master-page content region holding a script manager and an update panel. The update panel
    ''' wraps a rounded DevExpress panel with a templated Login control, and the rendered output is
    ''' cached per user through the "UserName" custom key.
    ''' </summary>
    Public Class login_aspx
        Inherits Business.Login
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' The first constructor run sets this to True, after which the shared fields below serve
        ''' every later instance, so the resource read and the dependency list are built once per
        ''' application domain.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource; FrameworkInitialize points each instance at it so
        ''' CreateResourceBasedLiteralControl can take literal markup out of it.
        ''' </summary>
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object
        ''' <summary>
        ''' Built on the first constructor run and passed to InitOutputCache on every request.
        ''' </summary>
        Private Shared __outputCacheSettings As OutputCacheParameters

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Login.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' A VB array bound is the upper index, so dependencies(5) holds six paths in slots
                ' 0 through 5; adding a file means raising the bound too.
                Dim dependencies(5) As String
                dependencies(0) = "~/Login.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.vb"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.vb"
                dependencies(5) = "~/Login.aspx.vb"
                ' If any of these files changes, the framework treats the page as out of date: the
                ' page, its master page, the UserStatus user control and their code files.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            If __outputCacheSettings Is Nothing Then
                Dim outputCache As New OutputCacheParameters()
                ' Duration is in seconds, so a cached copy is kept for up to 1000 seconds, about
                ' 16.7 minutes.
                outputCache.Duration = 1000
                ' global_asax.GetVaryByCustomString resolves this key after lowercasing it to
                ' "username". A POST gets a fresh Guid and so never hits the cache, and an
                ' anonymous visitor shares the "None" entry. An admin gets a random number, and
                ' any other user gets an entry keyed by user name.
                outputCache.VaryByCustom = "UserName"
                ' With no VaryByParam, query string and form values do not split cache entries;
                ' only the custom key does.
                outputCache.VaryByParam = Nothing
                __outputCacheSettings = outputCache
            End If
        End Sub

        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ' Also stored in the page's ScriptManager1 field so code in Business.Login can reach
            ' the instance.
            ScriptManager1 = manager
            manager.TemplateControl = Me
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        Private Function __BuildControl__control6() As Label
            Dim label As New Label()
            label.TemplateControl = Me
            label.ApplyStyleSheetSkin(Me)
            label.ID = "UserNameLabel"
            ' Renders as an HTML label for the UserName box, so clicking the text focuses that
            ' box.
            label.AssociatedControlID = "UserName"
            Dim parser As IParserAccessor = label
            parser.AddParsedSubObject(New LiteralControl("用户名:"))
            Return label
        End Function

        Private Function __BuildControl__control7() As TextBox
            Dim textBox As New TextBox()
            textBox.TemplateControl = Me
            textBox.ApplyStyleSheetSkin(Me)
            ' The Login control finds its template children by ID: it reads the credentials from
            ' UserName and Password, and it picks up RememberMe, FailureText and the "Login"
            ' command button the same way, so renaming any of them breaks sign-in.
            textBox.ID = "UserName"
            textBox.Width = New Unit(150.0, UnitType.Pixel)
            Return textBox
        End Function

        Private Function __BuildControl__control8() As RequiredFieldValidator
            Dim validator As New RequiredFieldValidator()
            validator.TemplateControl = Me
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "UserNameRequired"
            ' This group matches both the button built in __BuildControl__control14 and the Login
            ' control's ID, so these validators run when that button posts and not for other
            ' buttons on the page.
            validator.ValidationGroup = "Login1"
            validator.ControlToValidate = "UserName"
            ' The field name sits between the curly quotes U+201C and U+201D; ToolTip and
            ' ErrorMessage carry the same sentence, while the "*" child added below is the text
            ' shown beside the box.
            validator.ToolTip = "必须填写" & ChrW(&H201C) & "用户名" & ChrW(&H201D) & "。"
            validator.ErrorMessage = "必须填写" & ChrW(&H201C) & "用户名" & ChrW(&H201D) & "。"
            Dim parser As IParserAccessor = validator
            parser.AddParsedSubObject(New LiteralControl("*"))
            Return validator
        End Function

        Private Function __BuildControl__control9() As Label
            Dim label As New Label()
            label.TemplateControl = Me
            label.ApplyStyleSheetSkin(Me)
            label.ID = "PasswordLabel"
            label.AssociatedControlID = "Password"
            Dim parser As IParserAccessor = label
            parser.AddParsedSubObject(New LiteralControl("密码:"))
            Return label
        End Function

        Private Function __BuildControl__control10() As TextBox
            Dim textBox As New TextBox()
            textBox.TemplateControl = Me
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "Password"
            textBox.Width = New Unit(150.0, UnitType.Pixel)
            ' In Password mode the box renders as a password input and does not write its value
            ' back after a postback.
            textBox.TextMode = TextBoxMode.Password
            Return textBox
        End Function

        Private Function __BuildControl__control11() As RequiredFieldValidator
            Dim validator As New RequiredFieldValidator()
            validator.TemplateControl = Me
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "PasswordRequired"
            validator.ValidationGroup = "Login1"
            validator.ControlToValidate = "Password"
            validator.ToolTip = "必须填写" & ChrW(&H201C) & "密码" & ChrW(&H201D) & "。"
            validator.ErrorMessage = "必须填写" & ChrW(&H201C) & "密码" & ChrW(&H201D) & "。"
            Dim parser As IParserAccessor = validator
            parser.AddParsedSubObject(New LiteralControl("*"))
            Return validator
        End Function

        Private Function __BuildControl__control12() As CheckBox
            Dim checkBox As New CheckBox()
            checkBox.TemplateControl = Me
            checkBox.ApplyStyleSheetSkin(Me)
            checkBox.ID = "RememberMe"
            checkBox.Text = "下次记住我。"
            Return checkBox
        End Function

        Private Function __BuildControl__control13() As Literal
            Dim literal As New Literal()
            literal.TemplateControl = Me
            literal.ID = "FailureText"
            ' With view state off, a failure message shown after one postback is gone after the
            ' next.
            literal.EnableViewState = False
            Return literal
        End Function

        Private Function __BuildControl__control14() As Button
            Dim button As New Button()
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "LoginButton"
            button.Width = New Unit(69.0, UnitType.Pixel)
            button.Text = "登录"
            button.ValidationGroup = "Login1"
            ' The Login control handles a bubbled command named "Login" by checking the UserName
            ' and Password values and, on success, redirecting to DestinationPageUrl.
            button.CommandName = "Login"
            Return button
        End Function

        Private Function __BuildControl__control15() As HyperLink
            Dim link As New HyperLink()
            link.TemplateControl = Me
            link.ApplyStyleSheetSkin(Me)
            link.ID = "CreateUserLink"
            link.NavigateUrl = "~/Register.aspx"
            Dim parser As IParserAccessor = link
            parser.AddParsedSubObject(New LiteralControl("注册"))
            Return link
        End Function

        Private Function __BuildControl__control16() As HyperLink
            Dim link As New HyperLink()
            link.TemplateControl = Me
            link.ApplyStyleSheetSkin(Me)
            link.ID = "PasswordRecoveryLink"
            link.NavigateUrl = "~/FindPsd.aspx"
            Dim parser As IParserAccessor = link
            parser.AddParsedSubObject(New LiteralControl("找回密码"))
            Return link
        End Function

        ''' <summary>
        ''' Fills the Login control's layout template. The order of the AddParsedSubObject calls is
        ''' the render order. The string literals are fragments of one HTML table that the resource
        ''' slice opens and the last literal closes, so moving a control means moving its
        ''' surrounding fragments with it.
        ''' </summary>
        Private Sub __BuildControl__control5(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Opens the layout with a slice of the page's string resource, which only works once
            ' FrameworkInitialize has called SetStringResourcePointer.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27175, 301, True))
            Dim userNameLabel As Label = __BuildControl__control6()
            parser.AddParsedSubObject(userNameLabel)
            parser.AddParsedSubObject(New LiteralControl("</TD><TD align=left>"))
            Dim userName As TextBox = __BuildControl__control7()
            parser.AddParsedSubObject(userName)
            parser.AddParsedSubObject(New LiteralControl(" "))
            Dim userNameRequired As RequiredFieldValidator = __BuildControl__control8()
            parser.AddParsedSubObject(userNameRequired)
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR><TR><TD style=""WIDTH: 76px"" align=left>"))
            Dim passwordLabel As Label = __BuildControl__control9()
            parser.AddParsedSubObject(passwordLabel)
            parser.AddParsedSubObject(New LiteralControl("</TD><TD align=left>"))
            Dim password As TextBox = __BuildControl__control10()
            parser.AddParsedSubObject(password)
            parser.AddParsedSubObject(New LiteralControl(" "))
            Dim passwordRequired As RequiredFieldValidator = __BuildControl__control11()
            parser.AddParsedSubObject(passwordRequired)
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR><TR><TD align=left colSpan=2>"))
            Dim rememberMe As CheckBox = __BuildControl__control12()
            parser.AddParsedSubObject(rememberMe)
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR><TR><TD style=""COLOR: red"" align=left colSpan=2>"))
            Dim failureText As Literal = __BuildControl__control13()
            parser.AddParsedSubObject(failureText)
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR><TR><TD align=right colSpan=2>"))
            Dim loginButton As Button = __BuildControl__control14()
            parser.AddParsedSubObject(loginButton)
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR><TR><TD align=left colSpan=2>"))
            Dim createUserLink As HyperLink = __BuildControl__control15()
            parser.AddParsedSubObject(createUserLink)
            parser.AddParsedSubObject(New LiteralControl(" <BR />"))
            Dim passwordRecoveryLink As HyperLink = __BuildControl__control16()
            parser.AddParsedSubObject(passwordRecoveryLink)
            ' Closes the two nested tables whose opening tags came from the resource slice at the
            ' start of this method.
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR></TBODY></TABLE></TD></TR></TBODY></TABLE>" & vbCrLf))
        End Sub

        Private Function __BuildControlLogin1() As System.Web.UI.WebControls.Login
            Dim loginControl As New System.Web.UI.WebControls.Login()
            Login1 = loginControl
            loginControl.ApplyStyleSheetSkin(Me)
            ' The Login control instantiates the template later, so __BuildControl__control5 runs
            ' then and not during this call.
            loginControl.LayoutTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
            loginControl.PasswordRecoveryUrl = "~/FindPsd.aspx"
            loginControl.Width = New Unit(100.0, UnitType.Percentage)
            loginControl.PasswordRecoveryText = "找回密码"
            loginControl.CreateUserText = "注册"
            loginControl.TitleText = ""
            loginControl.ID = "Login1"
            loginControl.CreateUserUrl = "~/Register.aspx"
            ' A successful login redirects to this address.
            loginControl.DestinationPageUrl = "~/index.aspx"
            Return loginControl
        End Function

        ''' <summary>
        ''' Wraps the Login control in the single content block of the round panel, followed by a
        ''' line break literal.
        ''' </summary>
        Private Function __BuildControl__control4() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim content As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            content.ApplyStyleSheetSkin(Me)
            Dim loginControl As System.Web.UI.WebControls.Login = __BuildControlLogin1()
            Dim parser As IParserAccessor = content
            parser.AddParsedSubObject(loginControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & " "))
            Return content
        End Function

        Private Sub __BuildControl__control3(__ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControl__control4()
            __ctrl.Add(content)
        End Sub

        Private Sub __BuildControl__control17(__ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
            __ctrl.VerticalAlign = VerticalAlign.Middle
        End Sub

        Private Sub __BuildControl__control18(__ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
            __ctrl.Url = "~/img/png/32/user_group.png"
        End Sub

        ''' <summary>
        ''' Builds the 300-pixel panel titled "用户登录", adds its content block, then sets left and
        ''' middle header alignment and the header icon.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim panel As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel1 = panel
            panel.TemplateControl = Me
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "ASPxRoundPanel1"
            panel.HeaderText = "用户登录"
            panel.Width = New Unit(300.0, UnitType.Pixel)
            __BuildControl__control3(panel.PanelCollection)
            __BuildControl__control17(panel.HeaderStyle)
            __BuildControl__control18(panel.HeaderImage)
            Return panel
        End Function

        Private Sub __BuildControl__control2(__ctrl As Control)
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel1()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(panel)
        End Sub

        ''' <summary>
        ''' The content template comes from __BuildControl__control2, so the round panel and the
        ''' Login control live inside this update panel, and their postbacks go through it as
        ''' partial updates.
        ''' </summary>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            panel.TemplateControl = Me
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            panel.ID = "UpdatePanel1"
            Return panel
        End Function

        ''' <summary>
        ''' Builds the ContentPlaceHolder1 region. The ScriptManager is added before the
        ''' UpdatePanel, because the update panel needs a script manager on the page when it
        ''' initializes.
        ''' </summary>
        Private Sub __BuildControlContent1(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            Dim manager As ScriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    "))
            Dim panel As UpdatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' MasterPageFile and Theme are set before any content is added; the ApplyStyleSheetSkin
        ''' calls in the builders take their skins from the "Glass" theme.
        ''' </summary>
        Private Sub __BuildControlTree(__ctrl As login_aspx)
            __ctrl.MasterPageFile = "~/MasterPage.master"
            __ctrl.Title = "用户登录"
            __ctrl.Theme = "Glass"
            InitializeCulture()
            ' Registers the content for the master page's ContentPlaceHolder1, so
            ' MasterPage.master must declare a placeholder with that ID.
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' Runs on every request in this order: first the resource pointer that the literal slices
        ''' depend on, then the control tree, the file dependencies, the output cache settings and
        ''' finally request validation.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            InitOutputCache(__outputCacheSettings)
            ' Turns on request validation, so reading form, query string or cookie values that
            ' look like markup raises an error.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value that identifies this page type to the framework.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1078930653
        End Function

        ''' <summary>
        ''' Defers to the base page pipeline.
        ''' </summary>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
