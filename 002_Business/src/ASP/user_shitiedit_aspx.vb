' Builds the edit page's control tree in code and ties it to settings shared by every instance of
' the page. The constructor fills shared state once: the string resource, the file dependency list
' and the output-cache parameters. FrameworkInitialize then points the page at that resource,
' calls __BuildControlTree, registers the dependencies and caching, and turns on request
' validation. __BuildControlTree sets the master page and registers __BuildControlContent1, which
' nests a ScriptManager, a submit-button panel and a three-tab page control whose first tab holds
' two round panels of labelled inputs. Functions named after a control ID create that control,
' store it in the inherited field of the same name, set its properties and return it, and the
' parent builder appends it between literal HTML fragments with AddParsedSubObject.
Option Strict On
Option Explicit On

Imports Business
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Serves the page as an HTTP handler; all behaviour beyond building controls comes from
''' Business.user_ShiTiEdit, whose fields the builders below fill.
''' </summary>
Public Class user_shitiedit_aspx
    Inherits Business.user_ShiTiEdit
    Implements System.Web.IHttpHandler

    ''' <summary>
    ''' Shared by every instance, so the string resource and dependency list are loaded only by the
    ''' first constructor call in the application domain; later instances reuse them.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource; resource-based literals read slices of it by offset and
    ''' length, so it must be set before those literals are built.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the six file paths in the constructor, kept for AddWrappedFileDependencies
    ''' so a change to any of those files makes the cached page outdated.
    ''' </summary>
    Private Shared __fileDependencies As Object
    ''' <summary>
    ''' Built once and passed to InitOutputCache on every request; nothing resets it, so the cache
    ''' settings cannot change while the application domain runs.
    ''' </summary>
    Private Shared __outputCacheSettings As OutputCacheParameters

    ''' <summary>
    ''' Runs once per request, because each request gets a new handler instance, but only the first
    ''' run fills the shared fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/user/ShiTiEdit.aspx"
        ' The flag is set only after both shared values are assigned, so an exception while
        ' reading the resource leaves it False and the next constructor tries again.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Dim dependencies(5) gives upper bound 5, so six slots, indices 0 to 5, which matches
            ' the six assignments below; adding a path means raising this bound.
            Dim dependencies(5) As String
            dependencies(0) = "~/user/ShiTiEdit.aspx"
            dependencies(1) = "~/Control/UserStatus.ascx"
            dependencies(2) = "~/Control/UserStatus.ascx.cs"
            dependencies(3) = "~/MasterPage.master"
            dependencies(4) = "~/MasterPage.master.cs"
            dependencies(5) = "~/user/ShiTiEdit.aspx.cs"
            ' GetWrappedFileDependencies converts the virtual paths into the form
            ' AddWrappedFileDependencies expects later in FrameworkInitialize.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Checked separately from __initialized, so the cache parameters are built on the first
        ' construction even if the block above had already run.
        If __outputCacheSettings Is Nothing Then
            Dim outputCache As New OutputCacheParameters()
            ' Duration is in seconds, so a rendered copy is kept for 1000 seconds, a little under
            ' 17 minutes.
            outputCache.Duration = 1000
            ' With VaryByCustom, ASP.NET passes "UserName" to the application's
            ' GetVaryByCustomString and keeps a separate cached copy for each distinct string it
            ' returns.
            outputCache.VaryByCustom = "UserName"
            ' No query-string or form parameter is named for variation, so only the custom string
            ' separates cached copies.
            outputCache.VaryByParam = Nothing
            __outputCacheSettings = outputCache
        End If
    End Sub

    ''' <summary>
    ''' Builds the ScriptManager that the UpdatePanel and UpdateProgress further down need. It is
    ''' added as the first child of the content, ahead of them.
    ''' </summary>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As New ScriptManager()
        ' The field is assigned before any property is set, so the base class can reach the
        ' control through it as soon as it exists.
        ScriptManager1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "ScriptManager1"
        ' When an error occurs during an asynchronous postback, the custom-errors redirect
        ' configured for the application is allowed to run.
        ctrl.AllowCustomErrorsRedirect = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the submit button. It starts disabled, so it cannot post until something changes
    ''' Enabled to True.
    ''' </summary>
    Private Function __BuildControlButton_Submit() As Button
        Dim ctrl As New Button()
        Button_Submit = ctrl
        ' ApplyStyleSheetSkin runs before the explicit properties, so the Text, Width and Enabled
        ' values set here win over any skin values for the same properties.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Button_Submit"
        ctrl.Text = "提交试题"
        ctrl.Width = New Unit(80.0, UnitType.Pixel)
        ctrl.Enabled = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Right-aligned 30-pixel strip that holds the submit button. The button goes into the third of
    ''' three table cells, each declared 100% wide.
    ''' </summary>
    Private Function __BuildControlPanel2() As Panel
        Dim ctrl As New Panel()
        Panel2 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel2"
        ctrl.Height = New Unit(30.0, UnitType.Pixel)
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ctrl.HorizontalAlign = HorizontalAlign.Right
        Dim parser As IParserAccessor = ctrl
        ' The literal text is split around the button, so the opening markup up to the third cell
        ' comes first, then the button, then the closing tags.
        parser.AddParsedSubObject(New LiteralControl("       " & vbCrLf & "        <table>" & vbCrLf & "            <tr>" & vbCrLf & "                <td width=""100%"">" & vbCrLf & "                </td>" & vbCrLf & "                <td width=""100%"">" & vbCrLf & "                </td>" & vbCrLf & "                <td width=""100%"">" & vbCrLf & "                    "))
        Dim submitButton As Button = __BuildControlButton_Submit()
        parser.AddParsedSubObject(submitButton)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "        &nbsp;&nbsp;" & vbCrLf & "   "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Label for the first of four rows, each a label, a combo and a description label. The same
    ''' pattern repeats for rows two to four.
    ''' </summary>
    Private Function __BuildControlASPxLabel_fanwei1() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei1"
        ctrl.Text = "范围1："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Makes the combo required, showing the given error text when it is left empty. Rows two to
    ''' four use identical copies of this pair.
    ''' </summary>
    Private Sub __BuildControl__control9(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    ''' <summary>
    ''' Puts validation errors above the editor, then fills the required-field rule of the same
    ''' settings object.
    ''' </summary>
    Private Sub __BuildControl__control8(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.ErrorTextPosition = DevExpress.Web.ASPxEditors.ErrorTextPosition.Top
        __BuildControl__control9(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' First-row combo. AutoPostBack sends a postback whenever its text changes, and TextChanged
    ''' routes that to ASPxComboBox_fanwei1_TextChanged in the base class.
    ''' </summary>
    Private Function __BuildControlASPxComboBox_fanwei1() As DevExpress.Web.ASPxEditors.ASPxComboBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
        ASPxComboBox_fanwei1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox_fanwei1"
        ' The combo sits inside UpdatePanel1's template, so this postback runs as a partial update
        ' of that panel, not a full page reload.
        ctrl.AutoPostBack = True
        ' DropDown style lets the user type a value as well as pick one from the list.
        ctrl.DropDownStyle = DevExpress.Web.ASPxEditors.DropDownStyle.DropDown
        __BuildControl__control8(ctrl.ValidationSettings)
        ' The handler is attached in code, so renaming the base-class method breaks this line.
        AddHandler ctrl.TextChanged, AddressOf ASPxComboBox_fanwei1_TextChanged
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei1_title() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei1_title = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei1_title"
        ctrl.Text = "范围1的相关描述！"
        ctrl.Width = New Unit(236.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei2() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei2 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei2"
        ctrl.Text = "范围2："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Sub __BuildControl__control11(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControl__control10(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.ErrorTextPosition = DevExpress.Web.ASPxEditors.ErrorTextPosition.Top
        __BuildControl__control11(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Second-row combo. It is set up like the first one but wired to
    ''' ASPxComboBox_fanwei2_TextChanged.
    ''' </summary>
    Private Function __BuildControlASPxComboBox_fanwei2() As DevExpress.Web.ASPxEditors.ASPxComboBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
        ASPxComboBox_fanwei2 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox_fanwei2"
        ctrl.AutoPostBack = True
        ctrl.DropDownStyle = DevExpress.Web.ASPxEditors.DropDownStyle.DropDown
        __BuildControl__control10(ctrl.ValidationSettings)
        AddHandler ctrl.TextChanged, AddressOf ASPxComboBox_fanwei2_TextChanged
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei2_title() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei2_title = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei2_title"
        ctrl.Text = "范围2的相关描述"
        ctrl.Width = New Unit(236.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei3() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei3 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei3"
        ctrl.Text = "范围3："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Sub __BuildControl__control13(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControl__control12(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.ErrorTextPosition = DevExpress.Web.ASPxEditors.ErrorTextPosition.Top
        __BuildControl__control13(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Third-row combo, wired to ASPxComboBox_fanwei3_TextChanged. It is the last combo in the
    ''' chain that posts back.
    ''' </summary>
    Private Function __BuildControlASPxComboBox_fanwei3() As DevExpress.Web.ASPxEditors.ASPxComboBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
        ASPxComboBox_fanwei3 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox_fanwei3"
        ctrl.AutoPostBack = True
        ctrl.DropDownStyle = DevExpress.Web.ASPxEditors.DropDownStyle.DropDown
        __BuildControl__control12(ctrl.ValidationSettings)
        AddHandler ctrl.TextChanged, AddressOf ASPxComboBox_fanwei3_TextChanged
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei3_title() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei3_title = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei3_title"
        ctrl.Text = "范围3的相关描述"
        ctrl.Width = New Unit(236.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei4() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei4 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei4"
        ctrl.Text = "范围4："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Sub __BuildControl__control15(ByVal __ctrl As DevExpress.Web.ASPxEditors.RequiredFieldValidationPattern)
        __ctrl.ErrorText = "不能为空！"
        __ctrl.IsRequired = True
    End Sub

    Private Sub __BuildControl__control14(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        __ctrl.ErrorTextPosition = DevExpress.Web.ASPxEditors.ErrorTextPosition.Top
        __BuildControl__control15(__ctrl.RequiredField)
    End Sub

    ''' <summary>
    ''' Unlike the first three, this combo sets neither AutoPostBack nor a TextChanged handler, so
    ''' changing it raises no server event from this page. It still carries the required-field rule.
    ''' </summary>
    Private Function __BuildControlASPxComboBox_fanwei4() As DevExpress.Web.ASPxEditors.ASPxComboBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
        ASPxComboBox_fanwei4 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox_fanwei4"
        ctrl.DropDownStyle = DevExpress.Web.ASPxEditors.DropDownStyle.DropDown
        __BuildControl__control14(ctrl.ValidationSettings)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_fanwei4_title() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_fanwei4_title = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_fanwei4_title"
        ctrl.Text = "范围4的相关描述"
        ctrl.Width = New Unit(195.0, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Template body of UpdatePanel1. It lays out the four label, combo and description rows as a
    ''' fixed table and adds each control between its cell markup, keeping that row order.
    ''' </summary>
    Private Sub __BuildControl__control7(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' The table gets the HTML id "fanweiTable". Anything that looks it up by that id depends
        ' on this literal staying as it is.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <TABLE id=""fanweiTable"" width=""100%""><TBODY><TR><TD align=""left"" width=""150"" style=""height: 32px"">"))
        Dim label1 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei1()
        parser.AddParsedSubObject(label1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & " </TD><TD align=""left"" width=""150"" style=""height: 32px"">" & vbCrLf & "     &nbsp;"))
        Dim combo1 As DevExpress.Web.ASPxEditors.ASPxComboBox = __BuildControlASPxComboBox_fanwei1()
        parser.AddParsedSubObject(combo1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </TD><TD align=""left"" style=""height: 32px"">" & vbCrLf & "     "))
        Dim title1 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei1_title()
        parser.AddParsedSubObject(title1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </TD></TR>" & vbCrLf & "    <TR><TD align=""left"" width=""150"">"))
        Dim label2 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei2()
        parser.AddParsedSubObject(label2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & " </TD><TD align=""left"" width=""150""><span style=""color: #ff0000"">" & vbCrLf & "     "))
        Dim combo2 As DevExpress.Web.ASPxEditors.ASPxComboBox = __BuildControlASPxComboBox_fanwei2()
        parser.AddParsedSubObject(combo2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </span></TD><TD align=""left"">"))
        Dim title2 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei2_title()
        parser.AddParsedSubObject(title2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </TD></TR><TR><TD style=""HEIGHT: 15px"" align=""left"" width=""150"">"))
        Dim label3 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei3()
        parser.AddParsedSubObject(label3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & " </TD><TD style=""HEIGHT: 15px"" align=""left"" width=""150""><span style=""color: #ff0000"">&nbsp;"))
        Dim combo3 As DevExpress.Web.ASPxEditors.ASPxComboBox = __BuildControlASPxComboBox_fanwei3()
        parser.AddParsedSubObject(combo3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </span></TD><TD style=""HEIGHT: 15px"" align=""left"">"))
        Dim title3 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei3_title()
        parser.AddParsedSubObject(title3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </TD></TR><TR><TD style=""HEIGHT: 18px"" align=""left"" width=""150"">"))
        Dim label4 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei4()
        parser.AddParsedSubObject(label4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & " </TD><TD style=""HEIGHT: 18px"" align=""left"" width=""150""><span style=""color: #ff0000"">&nbsp;"))
        Dim combo4 As DevExpress.Web.ASPxEditors.ASPxComboBox = __BuildControlASPxComboBox_fanwei4()
        parser.AddParsedSubObject(combo4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </span></TD><TD style=""HEIGHT: 18px"" align=""left"">"))
        Dim title4 As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_fanwei4_title()
        parser.AddParsedSubObject(title4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </TD></TR></TBODY></TABLE>" & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' The region that partial postbacks from the combos refresh. Its content comes from a
    ''' template, not from direct children.
    ''' </summary>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdatePanel1 = ctrl
        ' CompiledTemplateBuilder defers __BuildControl__control7 until the panel instantiates its
        ' template. Until then the combo and label fields of the four rows are still Nothing.
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
        ctrl.ID = "UpdatePanel1"
        Return ctrl
    End Function

    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <img src=""../img/progress1.gif"" />&nbsp; 更新范围列表..." & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' Shows a progress image and text while an asynchronous postback is running. No
    ''' AssociatedUpdatePanelID is set, so any UpdatePanel on the page can trigger it.
    ''' </summary>
    Private Function __BuildControlUpdateProgress1() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        UpdateProgress1 = ctrl
        ' The progress template is also deferred and built only when the control instantiates it.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control16))
        ctrl.ID = "UpdateProgress1"
        Return ctrl
    End Function

    ''' <summary>
    ''' The single content area of the first round panel. It puts the UpdatePanel first and the
    ''' UpdateProgress after it.
    ''' </summary>
    Private Function __BuildControl__control6() As DevExpress.Web.ASPxRoundPanel.PanelContent
        Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
        ctrl.ApplyStyleSheetSkin(Me)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim updatePanel As UpdatePanel = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim updateProgress As UpdateProgress = __BuildControlUpdateProgress1()
        parser.AddParsedSubObject(updateProgress)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return ctrl
    End Function

    ''' <summary>
    ''' Round panels take their content through a PanelCollection, so the content built above is
    ''' added here, not through Controls.
    ''' </summary>
    Private Sub __BuildControl__control5(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
        Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControl__control6()
        __ctrl.Add(content)
    End Sub

    Private Sub __BuildControl__control17(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "../img/png/16/feileil.png"
    End Sub

    Private Sub __BuildControl__control18(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    ''' <summary>
    ''' First round panel, at 80% width with its header image and left-aligned header. The header
    ''' text marks it as step one.
    ''' </summary>
    Private Function __BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
        Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
        ASPxRoundPanel1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxRoundPanel1"
        ctrl.HeaderText = "试题所属范围-步骤一"
        ctrl.Width = New Unit(80.0, UnitType.Percentage)
        ' Content, header image and header style are each filled by a separate helper that
        ' receives the matching sub-object of the panel.
        __BuildControl__control5(ctrl.PanelCollection)
        __BuildControl__control17(ctrl.HeaderImage)
        __BuildControl__control18(ctrl.HeaderStyle)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel5() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel5 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel5"
        ctrl.Text = "题型："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Type and difficulty combos in the second panel set only their ID. They have no validation,
    ''' no postback and no items here, so any list items must come from elsewhere.
    ''' </summary>
    Private Function __BuildControlASPxComboBox_tixing() As DevExpress.Web.ASPxEditors.ASPxComboBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
        ASPxComboBox_tixing = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox_tixing"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_tixing_title() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_tixing_title = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_tixing_title"
        ctrl.Text = "题型的相关描述！"
        ctrl.Width = New Unit(236.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel6() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel6 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel6"
        ctrl.Text = "难度："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxComboBox_nandu() As DevExpress.Web.ASPxEditors.ASPxComboBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
        ASPxComboBox_nandu = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxComboBox_nandu"
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel_nandu_title() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel_nandu_title = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel_nandu_title"
        ctrl.Text = "难度的相关描述！"
        ctrl.Width = New Unit(234.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel7() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel7 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel7"
        ctrl.Text = "试题来源："
        ctrl.Width = New Unit(100.0, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Single-line text box, 170 pixels wide. Unlike the row combos it has no required-field rule.
    ''' </summary>
    Private Function __BuildControlASPxTextBox_laiyuan() As DevExpress.Web.ASPxEditors.ASPxTextBox
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
        ASPxTextBox_laiyuan = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxTextBox_laiyuan"
        ctrl.Width = New Unit(170.0, UnitType.Pixel)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel8() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel8 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel8"
        ctrl.Text = "知识点："
        Return ctrl
    End Function

    ''' <summary>
    ''' Two multi-line memos, each 8 rows high and full width, sit in cells spanning two columns so
    ''' they take the width of both the input and description columns.
    ''' </summary>
    Private Function __BuildControlASPxMemo_zhishidian() As DevExpress.Web.ASPxEditors.ASPxMemo
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxMemo()
        ASPxMemo_zhishidian = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxMemo_zhishidian"
        ctrl.Rows = 8
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        Return ctrl
    End Function

    Private Function __BuildControlASPxLabel9() As DevExpress.Web.ASPxEditors.ASPxLabel
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
        ASPxLabel9 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxLabel9"
        ctrl.Text = "试题描述："
        Return ctrl
    End Function

    Private Function __BuildControlASPxMemo_miaoshu() As DevExpress.Web.ASPxEditors.ASPxMemo
        Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxMemo()
        ASPxMemo_miaoshu = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxMemo_miaoshu"
        ctrl.Rows = 8
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        Return ctrl
    End Function

    ''' <summary>
    ''' Content of the second round panel. It is a five-row table, and in each row the label comes
    ''' first, then its editor, then a description label where there is one.
    ''' </summary>
    Private Function __BuildControl__control20() As DevExpress.Web.ASPxRoundPanel.PanelContent
        Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
        ctrl.ApplyStyleSheetSkin(Me)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("<TABLE width=""100%"" id=""Table2""><TBODY><TR><TD align=""left"" width=""150"">"))
        Dim tixingLabel As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel5()
        parser.AddParsedSubObject(tixingLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "</TD><TD style=""WIDTH: 38px"" align=""left"">" & vbCrLf & "    "))
        Dim tixingCombo As DevExpress.Web.ASPxEditors.ASPxComboBox = __BuildControlASPxComboBox_tixing()
        parser.AddParsedSubObject(tixingCombo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD><TD style=""WIDTH: 23px"" align=""left"">" & vbCrLf & "    "))
        Dim tixingTitle As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_tixing_title()
        parser.AddParsedSubObject(tixingTitle)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD></TR><TR><TD align=""left"" width=""150"">"))
        Dim nanduLabel As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel6()
        parser.AddParsedSubObject(nanduLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "</TD><TD style=""WIDTH: 38px"" align=""left"">" & vbCrLf & "    "))
        Dim nanduCombo As DevExpress.Web.ASPxEditors.ASPxComboBox = __BuildControlASPxComboBox_nandu()
        parser.AddParsedSubObject(nanduCombo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD><TD style=""WIDTH: 23px"" align=""left"">" & vbCrLf & "    "))
        Dim nanduTitle As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel_nandu_title()
        parser.AddParsedSubObject(nanduTitle)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD></TR><TR><TD align=""left"" width=""150"">"))
        Dim laiyuanLabel As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel7()
        parser.AddParsedSubObject(laiyuanLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "</TD><TD style=""WIDTH: 38px"" align=""left"">" & vbCrLf & "    "))
        Dim laiyuanText As DevExpress.Web.ASPxEditors.ASPxTextBox = __BuildControlASPxTextBox_laiyuan()
        parser.AddParsedSubObject(laiyuanText)
        ' The third row has no description label, so its last cell is left empty to keep the
        ' three-column grid aligned.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD><TD style=""WIDTH: 23px"" align=""left""></TD></TR><TR><TD style=""HEIGHT: 112px"" align=""left"" width=""150"">"))
        Dim zhishidianLabel As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel8()
        parser.AddParsedSubObject(zhishidianLabel)
        ' From this row on, the editor cell spans two columns, because the memo replaces both the
        ' input and description columns.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "</TD>" & vbCrLf & "    <td colspan=""2"" style=""height: 112px"">" & vbCrLf & "        "))
        Dim zhishidianMemo As DevExpress.Web.ASPxEditors.ASPxMemo = __BuildControlASPxMemo_zhishidian()
        parser.AddParsedSubObject(zhishidianMemo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </td>" & vbCrLf & "</TR><TR><TD align=""left"" width=""150"" style=""height: 100px"">"))
        Dim miaoshuLabel As DevExpress.Web.ASPxEditors.ASPxLabel = __BuildControlASPxLabel9()
        parser.AddParsedSubObject(miaoshuLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "</TD>" & vbCrLf & "    <td colspan=""2"" style=""height: 100px"">" & vbCrLf & "        "))
        Dim miaoshuMemo As DevExpress.Web.ASPxEditors.ASPxMemo = __BuildControlASPxMemo_miaoshu()
        parser.AddParsedSubObject(miaoshuMemo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </td>" & vbCrLf & "</TR></TBODY></TABLE>"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds the step-two content to the second round panel's collection, as
    ''' __BuildControl__control5 does for the first panel.
    ''' </summary>
    Private Sub __BuildControl__control19(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
        Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControl__control20()
        __ctrl.Add(content)
    End Sub

    Private Sub __BuildControl__control21(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        ' Uses an application-relative "~/" URL, while the first panel's header image uses a "../"
        ' path relative to the page's folder.
        __ctrl.Url = "~/img/info.png"
    End Sub

    Private Sub __BuildControl__control22(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    ''' <summary>
    ''' Second round panel, set up like the first but holding the descriptive fields. The header
    ''' text marks it as step two.
    ''' </summary>
    Private Function __BuildControlASPxRoundPanel2() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
        Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
        ASPxRoundPanel2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxRoundPanel2"
        ctrl.HeaderText = "试题信息描述-步骤二"
        ctrl.Width = New Unit(80.0, UnitType.Percentage)
        __BuildControl__control19(ctrl.PanelCollection)
        __BuildControl__control21(ctrl.HeaderImage)
        __BuildControl__control22(ctrl.HeaderStyle)
        Return ctrl
    End Function

    ''' <summary>
    ''' Both round panels go into the first tab's Controls in order, so step one renders above step
    ''' two.
    ''' </summary>
    Private Sub __BuildControl__control4(ByVal __ctrl As ControlCollection)
        Dim roundPanel1 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel1()
        __ctrl.Add(roundPanel1)
        Dim roundPanel2 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel2()
        __ctrl.Add(roundPanel2)
    End Sub

    ''' <summary>
    ''' First tab. Its Controls receive the two round panels directly, with no literal markup
    ''' between them.
    ''' </summary>
    Private Function __BuildControl__control3() As DevExpress.Web.ASPxTabControl.TabPage
        Dim ctrl As New DevExpress.Web.ASPxTabControl.TabPage()
        ctrl.Text = "试题信息"
        __BuildControl__control4(ctrl.Controls)
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the second tab with one full-size panel. All its markup comes from the shared string
    ''' resource, not from child controls.
    ''' </summary>
    Private Function __BuildControlPanel1() As Panel
        Dim ctrl As New Panel()
        Panel1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel1"
        ctrl.Height = New Unit(100.0, UnitType.Percentage)
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        Dim parser As IParserAccessor = ctrl
        ' Copies a slice of the string resource, given by offset and length, into a literal. The
        ' slice exists only once SetStringResourcePointer has run.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7718, 1766, False))
        Return ctrl
    End Function

    Private Sub __BuildControl__control24(ByVal __ctrl As ControlCollection)
        Dim contentPanel As Panel = __BuildControlPanel1()
        __ctrl.Add(contentPanel)
    End Sub

    Private Function __BuildControl__control23() As DevExpress.Web.ASPxTabControl.TabPage
        Dim ctrl As New DevExpress.Web.ASPxTabControl.TabPage()
        ctrl.Text = "试题内容"
        __BuildControl__control24(ctrl.Controls)
        Return ctrl
    End Function

    ''' <summary>
    ''' Third tab's panel, built the same way as Panel1 but from a different slice of the shared
    ''' resource.
    ''' </summary>
    Private Function __BuildControlPanel3() As Panel
        Dim ctrl As New Panel()
        Panel3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel3"
        ctrl.Height = New Unit(100.0, UnitType.Percentage)
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9484, 1784, False))
        Return ctrl
    End Function

    Private Sub __BuildControl__control26(ByVal __ctrl As ControlCollection)
        Dim answerPanel As Panel = __BuildControlPanel3()
        __ctrl.Add(answerPanel)
    End Sub

    Private Function __BuildControl__control25() As DevExpress.Web.ASPxTabControl.TabPage
        Dim ctrl As New DevExpress.Web.ASPxTabControl.TabPage()
        ctrl.Text = "试题答案"
        __BuildControl__control26(ctrl.Controls)
        Return ctrl
    End Function

    ''' <summary>
    ''' Tabs are added in order, so their indices are 0, 1 and 2 for the info, content and answer
    ''' tabs.
    ''' </summary>
    Private Sub __BuildControl__control2(ByVal __ctrl As DevExpress.Web.ASPxTabControl.TabPageCollection)
        Dim infoPage As DevExpress.Web.ASPxTabControl.TabPage = __BuildControl__control3()
        __ctrl.Add(infoPage)
        Dim contentPage As DevExpress.Web.ASPxTabControl.TabPage = __BuildControl__control23()
        __ctrl.Add(contentPage)
        Dim answerPage As DevExpress.Web.ASPxTabControl.TabPage = __BuildControl__control25()
        __ctrl.Add(answerPage)
    End Sub

    ''' <summary>
    ''' Tab container for the whole form, 522 pixels high and full width.
    ''' </summary>
    Private Function __BuildControlASPxPageControl1() As DevExpress.Web.ASPxTabControl.ASPxPageControl
        Dim ctrl As New DevExpress.Web.ASPxTabControl.ASPxPageControl()
        ASPxPageControl1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ASPxPageControl1"
        ' Index 0 opens the page on the tab built first by __BuildControl__control2.
        ctrl.ActiveTabIndex = 0
        ctrl.Height = New Unit(522.0, UnitType.Pixel)
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ' Tabs are drawn down the right-hand side, not across the top.
        ctrl.TabPosition = DevExpress.Web.ASPxTabControl.TabPosition.Right
        __BuildControl__control2(ctrl.TabPages)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds everything placed in the master page's placeholder, in render order: the script
    ''' manager, the button strip, then the tab control, followed by spacing breaks.
    ''' </summary>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' The ScriptManager comes before the tab control, so it precedes the UpdatePanel nested
        ' deeper in the tree.
        Dim scriptManager As ScriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim buttonPanel As Panel = __BuildControlPanel2()
        parser.AddParsedSubObject(buttonPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = __BuildControlASPxPageControl1()
        parser.AddParsedSubObject(pageControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    " & vbCrLf))
    End Sub

    ''' <summary>
    ''' Sets page-level properties and registers the content template. Controls for the placeholder
    ''' are not built here but later, when the master page instantiates the template.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As user_shitiedit_aspx)
        ' MasterPageFile must be set before the page's PreInit stage ends. Setting it during
        ' FrameworkInitialize satisfies that.
        __ctrl.MasterPageFile = "~/MasterPage.master"
        __ctrl.Title = "试题编辑"
        ' Sets the page theme. The ApplyStyleSheetSkin calls in the builders apply skins before
        ' the explicit properties set in each builder.
        __ctrl.Theme = "Glass"
        Me.InitializeCulture()
        ' The key must match a ContentPlaceHolder ID in the master page, or the content has
        ' nowhere to go.
        Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
        Dim parser As IParserAccessor = __ctrl
        ' The page itself gets only a line break as a direct child. All visible content arrives
        ' through the master page.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    ''' <summary>
    ''' The order matters here: the string resource has to be in place before the tree is built, and
    ''' dependencies and caching are registered afterwards against the finished page.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Ties the cached output to the six files listed in the constructor.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Applies the shared parameters: 1000-second duration, varied by the "UserName" custom
        ' string.
        Me.InitOutputCache(__outputCacheSettings)
        ' Turns on request validation, so potentially dangerous input in form, query string or
        ' cookies raises an exception when the page reads it.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed constant. The value must stay the same for this page type across requests.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -816193091
    End Function

    ''' <summary>
    ''' Hands the request straight to the base implementation, which runs the normal page life
    ''' cycle.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
