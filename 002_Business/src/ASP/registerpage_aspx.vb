' Builds the control tree of the registration page for each request. The tree is a round panel
' that holds an HTML table with a user-code box, four five-character key boxes and a register
' button, whose click goes to Button1_Click of the base page. The first constructor run loads the
' string resource and the file-dependency list into shared fields, and FrameworkInitialize uses
' them on every request. Building runs top-down from __BuildControlTree through the content
' template, the round panel and its panel content to each field builder. Each builder stores its
' control in the inherited field that the page logic reads.
Imports Business
Namespace Global.ASP
    Public Class registerpage_aspx
        Inherits RegisterPage
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Set at the end of the first constructor run so that later instances reuse the shared
        ''' resource and dependency objects instead of reading them again.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/RegisterPage.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) gives six elements, indexes 0 to 5, one for each path below,
                ' so adding a path means raising the upper bound too.
                Dim dependencies(5) As String
                dependencies(0) = "~/RegisterPage.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.cs"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.cs"
                dependencies(5) = "~/RegisterPage.aspx.cs"
                ' The wrapped list is kept in the shared field and handed to
                ' AddWrappedFileDependencies on each request in FrameworkInitialize.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Assigning the new box to the inherited field before returning lets Page_Load and
        ''' Button1_Click in RegisterPage read or disable it, and every builder below follows the
        ''' same pattern.
        ''' </summary>
        Private Function __BuildControlASPxTextBox_UserCode() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_UserCode = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.Width = New System.Web.UI.WebControls.Unit(258.0, System.Web.UI.WebControls.UnitType.Pixel)
            textBox.ID = "ASPxTextBox_UserCode"
            Return textBox
        End Function

        ''' <summary>
        ''' MaxLength 5 makes this box one group of the registration key, and Button1_Click joins
        ''' the four groups with hyphens and expects 23 characters, so changing MaxLength here also
        ''' changes what that length check accepts.
        ''' </summary>
        Private Function __BuildControlASPxTextBox_Key1() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_Key1 = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.Width = New System.Web.UI.WebControls.Unit(56.0, System.Web.UI.WebControls.UnitType.Pixel)
            textBox.ID = "ASPxTextBox_Key1"
            textBox.MaxLength = 5
            Return textBox
        End Function

        Private Function __BuildControlASPxTextBox_Key2() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_Key2 = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.Width = New System.Web.UI.WebControls.Unit(56.0, System.Web.UI.WebControls.UnitType.Pixel)
            textBox.ID = "ASPxTextBox_Key2"
            textBox.MaxLength = 5
            Return textBox
        End Function

        Private Function __BuildControlASPxTextBox_Key3() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_Key3 = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.Width = New System.Web.UI.WebControls.Unit(56.0, System.Web.UI.WebControls.UnitType.Pixel)
            textBox.ID = "ASPxTextBox_Key3"
            textBox.MaxLength = 5
            Return textBox
        End Function

        Private Function __BuildControlASPxTextBox_Key4() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim textBox As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox_Key4 = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.Width = New System.Web.UI.WebControls.Unit(56.0, System.Web.UI.WebControls.UnitType.Pixel)
            textBox.ID = "ASPxTextBox_Key4"
            textBox.MaxLength = 5
            Return textBox
        End Function

        ''' <summary>
        ''' Wiring Click to Button1_Click means the registration check runs only on a postback
        ''' raised by this button.
        ''' </summary>
        Private Function __BuildControlButton1() As System.Web.UI.WebControls.Button
            Dim button As New System.Web.UI.WebControls.Button()
            Button1 = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button1"
            button.Text = "注  册"
            AddHandler button.Click, AddressOf Button1_Click
            Return button
        End Function

        ''' <summary>
        ''' Interleaves literal HTML with the built controls in document order, because the literals
        ''' open and close the table rows and cells around each control. The user-code box lands in
        ''' a cell spanning four columns, the four key boxes fill one cell each in the next row, and
        ''' the button sits in the last of five cells in the third row. Reordering the
        ''' AddParsedSubObject calls breaks this markup.
        ''' </summary>
        Private Function __BuildControl__control3() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim content As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            content.ApplyStyleSheetSkin(Me)
            Dim parser As System.Web.UI.IParserAccessor = content
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<TABLE style=""WIDTH: 369px""><TBODY><TR><TD style=""WIDTH: 86px"">用户标识：</TD><TD colSpan=4>"))
            Dim userCodeBox As DevExpress.Web.ASPxEditors.ASPxTextBox = __BuildControlASPxTextBox_UserCode()
            parser.AddParsedSubObject(userCodeBox)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " </TD></TR><TR><TD style=""WIDTH: 86px"">注册密钥：</TD><TD>"))
            Dim key1Box As DevExpress.Web.ASPxEditors.ASPxTextBox = __BuildControlASPxTextBox_Key1()
            parser.AddParsedSubObject(key1Box)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " </TD><TD>"))
            Dim key2Box As DevExpress.Web.ASPxEditors.ASPxTextBox = __BuildControlASPxTextBox_Key2()
            parser.AddParsedSubObject(key2Box)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " </TD><TD>"))
            Dim key3Box As DevExpress.Web.ASPxEditors.ASPxTextBox = __BuildControlASPxTextBox_Key3()
            parser.AddParsedSubObject(key3Box)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " </TD><TD style=""WIDTH: 4px"">"))
            Dim key4Box As DevExpress.Web.ASPxEditors.ASPxTextBox = __BuildControlASPxTextBox_Key4()
            parser.AddParsedSubObject(key4Box)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " </TD></TR><TR><TD style=""WIDTH: 86px""></TD><TD></TD><TD></TD><TD></TD><TD style=""WIDTH: 4px"">"))
            Dim registerButton As System.Web.UI.WebControls.Button = __BuildControlButton1()
            parser.AddParsedSubObject(registerButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</TD></TR></TBODY></TABLE>"))
            Return content
        End Function

        ''' <summary>
        ''' The panel holds exactly one content block, added through the collection's
        ''' ControlCollection view.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal panels As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControl__control3()
            CType(panels, System.Web.UI.ControlCollection).Add(content)
        End Sub

        ''' <summary>
        ''' Sets the page as TemplateControl and applies the theme skin before building the content
        ''' into PanelCollection, so the inner controls are created under a panel that is already
        ''' configured.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim roundPanel As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel1 = roundPanel
            roundPanel.TemplateControl = Me
            roundPanel.ApplyStyleSheetSkin(Me)
            roundPanel.ID = "ASPxRoundPanel1"
            roundPanel.HeaderText = "用户注册"
            roundPanel.Height = New System.Web.UI.WebControls.Unit(59.0, System.Web.UI.WebControls.UnitType.Pixel)
            roundPanel.Width = New System.Web.UI.WebControls.Unit(414.0, System.Web.UI.WebControls.UnitType.Pixel)
            __BuildControl__control2(roundPanel.PanelCollection)
            Return roundPanel
        End Function

        ''' <summary>
        ''' Template method for the master page's ContentPlaceHolder1, which adds three line breaks
        ''' and then the panel to whatever container the master page supplies.
        ''' </summary>
        Private Sub __BuildControlContent1(ByVal container As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    "))
            Dim roundPanel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel1()
            parser.AddParsedSubObject(roundPanel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' Master page, title and theme are assigned here because MasterPageFile and Theme can only
        ''' be set before the page's PreInit stage ends. The content template is only registered at
        ''' this point, and it runs when the master page instantiates ContentPlaceHolder1.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal page As registerpage_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "产品注册"
            page.Theme = "Glass"
            InitializeCulture()
            AddContentTemplate("ContentPlaceHolder1", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Dim parser As System.Web.UI.IParserAccessor = page
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' Runs on each new page instance in a fixed order. It does base setup, points literal text
        ''' at the shared string resource, builds the tree and registers file dependencies, and then
        ''' turns on request validation so that form values read later are checked.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -909936724
        End Function

        ''' <summary>
        ''' Delegates to Page.ProcessRequest, which drives the full page life cycle, including
        ''' Page_Load and Button1_Click, for the request.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
