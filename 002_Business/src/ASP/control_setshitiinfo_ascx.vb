Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxTabControl

Namespace Global.ASP
    ''' <summary>
    ''' Builds the whole settings user control in code: a page control with three tabs for question
    ''' ranges, question types and difficulty levels. Every control is stored in a field inherited
    ''' from Control_SetShiTiInfo, so the base class's click handlers can read and fill the same
    ''' instances that are rendered.
    ''' </summary>
    Public Class control_setshitiinfo_ascx
        Inherits Control_SetShiTiInfo

        ''' <summary>
        ''' Becomes True after the first construction in the application domain, so later instances
        ''' skip ReadStringResource and reuse stringResource.
        ''' </summary>
        Private Shared isInitialized As Boolean
        ''' <summary>
        ''' Holds the shared resource block read once in the constructor. FrameworkInitialize points
        ''' each instance at it so that CreateResourceBasedLiteralControl can take markup from it.
        ''' </summary>
        Private Shared stringResource As Object

        ''' <summary>
        ''' Sets the control's app-relative virtual path on every instance, but loads the shared
        ''' string resource only when no earlier instance has loaded it.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/SetShiTiInfo.ascx"
            If Not isInitialized Then
                stringResource = Me.ReadStringResource()
                isInitialized = True
            End If
        End Sub

        ''' <summary>
        ''' Every BuildControl function follows the same order: create the control, store it in the
        ''' matching inherited field, apply the page's stylesheet skin, then set its ID and
        ''' properties. Because the properties are set after ApplyStyleSheetSkin, these explicit
        ''' values override values that come from the skin.
        ''' </summary>
        Private Function BuildControlLabel1() As Label
            Dim ctrl As New Label()
            ' The field is assigned before the control is configured, so base-class code that
            ' reaches Label1 sees the same instance that is added to the tree.
            Label1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Label1"
            ' The caption reads "Range 1:". Its 66px width matches the description caption built
            ' for the same row.
            ctrl.Text = "范围1："
            ctrl.Width = New Unit(66.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Makes the range-1 box mandatory. An empty value shows "不能为空！" ("cannot be empty").
        ''' </summary>
        Private Sub BuildFanwei1RequiredField(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "不能为空！"
            pattern.IsRequired = True
        End Sub

        ''' <summary>
        ''' Only range 1 touches a regular-expression pattern, and this method sets only its error
        ''' text, not a ValidationExpression.
        ''' </summary>
        Private Sub BuildFanwei1RegularExpression(ByVal pattern As RegularExpressionValidationPattern)
            pattern.ErrorText = ""
        End Sub

        ''' <summary>
        ''' Applies both patterns to the editor's ValidationSettings. The save button's client-side
        ''' check reads these settings when it validates the range table.
        ''' </summary>
        Private Sub BuildFanwei1Validation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            BuildFanwei1RequiredField(settings.RequiredField)
            BuildFanwei1RegularExpression(settings.RegularExpression)
        End Sub

        ''' <summary>
        ''' Holds the range-1 value. The box is 100px wide so it fits the 112px table cell that
        ''' BuildControlPanel1 places it in.
        ''' </summary>
        Private Function BuildControlASPxTextBox_fanwei1() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei1"
            ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            BuildFanwei1Validation(ctrl.ValidationSettings)
            Return ctrl
        End Function

        Private Function BuildControlASPxLabel1() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel1"
            ctrl.Text = "描述文本："
            ctrl.Width = New Unit(66.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Holds the description for range 1. It is 270px wide and has no validation, so it may be
        ''' left empty.
        ''' </summary>
        Private Function BuildControlASPxTextBox_fanwei1_title() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei1_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei1_title"
            ctrl.Width = New Unit(270.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption for the second row. Unlike Label1, it sets no width, so its size comes from the
        ''' skin or its text.
        ''' </summary>
        Private Function BuildControlLabel3() As Label
            Dim ctrl As New Label()
            Label3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Label3"
            ctrl.Text = "范围2："
            Return ctrl
        End Function

        ''' <summary>
        ''' Applies the same mandatory rule and message as range 1, with no regular-expression
        ''' pattern.
        ''' </summary>
        Private Sub BuildFanwei2RequiredField(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "不能为空！"
            pattern.IsRequired = True
        End Sub

        ''' <summary>
        ''' For ranges 2 to 4, validation consists of the required rule alone.
        ''' </summary>
        Private Sub BuildFanwei2Validation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            BuildFanwei2RequiredField(settings.RequiredField)
        End Sub

        ''' <summary>
        ''' Holds the range-2 value. It has the same 100px width and required rule as the range-1
        ''' box.
        ''' </summary>
        Private Function BuildControlASPxTextBox_fanwei2() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei2"
            ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            BuildFanwei2Validation(ctrl.ValidationSettings)
            Return ctrl
        End Function

        ''' <summary>
        ''' Description caption for the second row. Unlike ASPxLabel1, it sets no width.
        ''' </summary>
        Private Function BuildControlASPxLabel3() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel3"
            ctrl.Text = "描述文本："
            Return ctrl
        End Function

        ''' <summary>
        ''' Holds the description for range 2. It is 270px wide and has no validation.
        ''' </summary>
        Private Function BuildControlASPxTextBox_fanwei2_title() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei2_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei2_title"
            ctrl.Width = New Unit(270.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Label2 is the caption of the third row ("范围3"), and ASPxLabel2 further down is that
        ''' row's description caption. The digit in these field names therefore does not follow the
        ''' row order.
        ''' </summary>
        Private Function BuildControlLabel2() As Label
            Dim ctrl As New Label()
            Label2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Label2"
            ctrl.Text = "范围3："
            Return ctrl
        End Function

        ''' <summary>
        ''' Makes the range-3 box mandatory, with the same "cannot be empty" message.
        ''' </summary>
        Private Sub BuildFanwei3RequiredField(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "不能为空！"
            pattern.IsRequired = True
        End Sub

        Private Sub BuildFanwei3Validation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            BuildFanwei3RequiredField(settings.RequiredField)
        End Sub

        ''' <summary>
        ''' Holds the range-3 value. It follows the same width and validation pattern as ranges 1
        ''' and 2.
        ''' </summary>
        Private Function BuildControlASPxTextBox_fanwei3() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei3"
            ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            BuildFanwei3Validation(ctrl.ValidationSettings)
            Return ctrl
        End Function

        Private Function BuildControlASPxLabel2() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel2"
            ctrl.Text = "描述文本："
            Return ctrl
        End Function

        Private Function BuildControlASPxTextBox_fanwei3_title() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei3_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei3_title"
            ctrl.Width = New Unit(270.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption for the fourth row. Here the field number does match the row again.
        ''' </summary>
        Private Function BuildControlLabel4() As Label
            Dim ctrl As New Label()
            Label4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Label4"
            ctrl.Text = "范围4："
            Return ctrl
        End Function

        Private Sub BuildFanwei4RequiredField(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "不能为空！"
            pattern.IsRequired = True
        End Sub

        Private Sub BuildFanwei4Validation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            BuildFanwei4RequiredField(settings.RequiredField)
        End Sub

        ''' <summary>
        ''' Holds the range-4 value. It is the last required editor that the range save button's
        ''' client check covers.
        ''' </summary>
        Private Function BuildControlASPxTextBox_fanwei4() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei4"
            ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            BuildFanwei4Validation(ctrl.ValidationSettings)
            Return ctrl
        End Function

        Private Function BuildControlASPxLabel4() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel4"
            ctrl.Text = "描述文本："
            Return ctrl
        End Function

        Private Function BuildControlASPxTextBox_fanwei4_title() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_fanwei4_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_fanwei4_title"
            ctrl.Width = New Unit(270.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the range tab's save button. OnClientClick returns the result of client-side
        ''' validation of all editors inside the HTML element with id "fanweiTable", which is the
        ''' table that BuildControlPanel1 writes. A false result cancels the postback, so
        ''' Button_SaveFanWeiInfo_Click runs only when all four range boxes are non-empty. If the
        ''' table id is changed in one place, it must be changed in the other.
        ''' </summary>
        Private Function BuildControlButton_SaveFanWeiInfo() As Button
            Dim ctrl As New Button()
            Button_SaveFanWeiInfo = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Button_SaveFanWeiInfo"
            ctrl.Text = "保存"
            ctrl.Width = New Unit(103.0R, UnitType.Pixel)
            ctrl.OnClientClick = "return ASPxClientEdit.ValidateEditorsInContainerById('fanweiTable');"
            ' The server click handler is attached here in code; it is a member reached through
            ' the base class.
            AddHandler ctrl.Click, AddressOf Button_SaveFanWeiInfo_Click
            Return ctrl
        End Function

        ''' <summary>
        ''' Lays out the range tab as a four-row table. Each row holds a caption, a value box, a
        ''' description caption and a description box, interleaved with LiteralControl text. The
        ''' order of the AddParsedSubObject calls is the render order, so moving a call moves that
        ''' control in the HTML.
        ''' </summary>
        Private Function BuildControlPanel1() As Panel
            Dim ctrl As New Panel()
            Panel1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Panel1"
            ' A height and width of 100% make the panel fill its tab page.
            ctrl.Height = New Unit(100.0R, UnitType.Percentage)
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            Dim parser As IParserAccessor = ctrl
            ' Opens the table with id "fanweiTable", the container id that the save button's
            ' OnClientClick validates.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <table style=""width: 410px; height: 271px"" id=""fanweiTable"">" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""height: 23px"">" & vbCrLf & "                                "))
            Dim label1Ctrl As Label = BuildControlLabel1()
            parser.AddParsedSubObject(label1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 112px; height: 23px"">" & vbCrLf & "                                "))
            Dim fanwei1Box As ASPxTextBox = BuildControlASPxTextBox_fanwei1()
            parser.AddParsedSubObject(fanwei1Box)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 101px; height: 23px"">" & vbCrLf & "                                "))
            Dim aspxLabel1Ctrl As ASPxLabel = BuildControlASPxLabel1()
            parser.AddParsedSubObject(aspxLabel1Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 59px; height: 23px"">" & vbCrLf & "                                "))
            Dim fanwei1TitleBox As ASPxTextBox = BuildControlASPxTextBox_fanwei1_title()
            parser.AddParsedSubObject(fanwei1TitleBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""height: 24px"">" & vbCrLf & "                                "))
            Dim label3Ctrl As Label = BuildControlLabel3()
            parser.AddParsedSubObject(label3Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 112px; height: 24px"">" & vbCrLf & "                                "))
            Dim fanwei2Box As ASPxTextBox = BuildControlASPxTextBox_fanwei2()
            parser.AddParsedSubObject(fanwei2Box)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 101px; height: 24px"">" & vbCrLf & "                                "))
            Dim aspxLabel3Ctrl As ASPxLabel = BuildControlASPxLabel3()
            parser.AddParsedSubObject(aspxLabel3Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 59px; height: 24px"">" & vbCrLf & "                                "))
            Dim fanwei2TitleBox As ASPxTextBox = BuildControlASPxTextBox_fanwei2_title()
            parser.AddParsedSubObject(fanwei2TitleBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""height: 22px"">" & vbCrLf & "                                "))
            Dim label2Ctrl As Label = BuildControlLabel2()
            parser.AddParsedSubObject(label2Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 112px; height: 22px"">" & vbCrLf & "                                "))
            Dim fanwei3Box As ASPxTextBox = BuildControlASPxTextBox_fanwei3()
            parser.AddParsedSubObject(fanwei3Box)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 101px; height: 22px"">" & vbCrLf & "                                "))
            Dim aspxLabel2Ctrl As ASPxLabel = BuildControlASPxLabel2()
            parser.AddParsedSubObject(aspxLabel2Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 59px; height: 22px"">" & vbCrLf & "                                "))
            Dim fanwei3TitleBox As ASPxTextBox = BuildControlASPxTextBox_fanwei3_title()
            parser.AddParsedSubObject(fanwei3TitleBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""height: 22px"">" & vbCrLf & "                                "))
            Dim label4Ctrl As Label = BuildControlLabel4()
            parser.AddParsedSubObject(label4Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 112px; height: 22px"">" & vbCrLf & "                                "))
            Dim fanwei4Box As ASPxTextBox = BuildControlASPxTextBox_fanwei4()
            parser.AddParsedSubObject(fanwei4Box)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 101px; height: 22px"">" & vbCrLf & "                                "))
            Dim aspxLabel4Ctrl As ASPxLabel = BuildControlASPxLabel4()
            parser.AddParsedSubObject(aspxLabel4Ctrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 59px; height: 22px"">" & vbCrLf & "                                "))
            Dim fanwei4TitleBox As ASPxTextBox = BuildControlASPxTextBox_fanwei4_title()
            parser.AddParsedSubObject(fanwei4TitleBox)
            ' The markup between the fourth description box and the save button comes from the
            ' shared string resource, not from an inline string. It depends on
            ' SetStringResourcePointer having already run in FrameworkInitialize.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(31755, 496, True))
            Dim saveButton As Button = BuildControlButton_SaveFanWeiInfo()
            parser.AddParsedSubObject(saveButton)
            ' This literal closes the cell, the row and the table after the button, so the save
            ' button renders inside fanweiTable.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Makes the panel the only child of the tab page it is given.
        ''' </summary>
        Private Sub BuildFanweiTabControls(ByVal controls As ControlCollection)
            Dim panel As Panel = BuildControlPanel1()
            controls.Add(panel)
        End Sub

        ''' <summary>
        ''' Builds the "试题范围" (question range) tab. BuildTabPages adds it first, so it has index 0
        ''' and is the tab opened by ActiveTabIndex = 0.
        ''' </summary>
        Private Function BuildFanweiTab() As TabPage
            Dim page As New TabPage()
            page.Text = "试题范围"
            BuildFanweiTabControls(page.Controls)
            Return page
        End Function

        Private Function BuildControlASPxLabel5() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel5 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel5"
            ' The caption reads "Type:". It is 59px wide and sits left of the type input box.
            ctrl.Text = "题型："
            ctrl.Width = New Unit(59.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Makes the type box required. An empty value shows a message asking for the type to add.
        ''' </summary>
        Private Sub BuildTixingRequiredField(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "请输入要添加的类型！"
            pattern.IsRequired = True
        End Sub

        Private Sub BuildTixingValidation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            ' Shows the type box's error text above the box.
            settings.ErrorTextPosition = ErrorTextPosition.Top
            BuildTixingRequiredField(settings.RequiredField)
        End Sub

        ''' <summary>
        ''' Text box for a new question type, 170px wide. It is the only editor built in this tab
        ''' with a validation rule.
        ''' </summary>
        Private Function BuildControlASPxTextBox_tixing() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_tixing = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_tixing"
            ctrl.Width = New Unit(170.0R, UnitType.Pixel)
            BuildTixingValidation(ctrl.ValidationSettings)
            Return ctrl
        End Function

        ''' <summary>
        ''' The add button validates editors inside "tixingTable" on the client. ASPxTextBox_tixing
        ''' is the only editor built in that tab with a rule, so the postback to
        ''' Button_tixing_add_Click is cancelled while the type box is empty.
        ''' </summary>
        Private Function BuildControlButton_tixing_add() As Button
            Dim ctrl As New Button()
            Button_tixing_add = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Button_tixing_add"
            ctrl.Text = "添加"
            ctrl.OnClientClick = "return ASPxClientEdit.ValidateEditorsInContainerById('tixingTable');"
            AddHandler ctrl.Click, AddressOf Button_tixing_add_Click
            Return ctrl
        End Function

        Private Sub BuildListBox1ClientSideEvents(ByVal events As ListEditClientSideEvents)
            events.SelectedIndexChanged = "function(s, e) {" & vbCrLf & vbCrLf & "}"
        End Sub

        ''' <summary>
        ''' List box, 228 by 161px. This builder adds no items to it.
        ''' </summary>
        Private Function BuildControlASPxListBox1() As ASPxListBox
            Dim ctrl As New ASPxListBox()
            ASPxListBox1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxListBox1"
            ctrl.Height = New Unit(161.0R, UnitType.Pixel)
            ctrl.Width = New Unit(228.0R, UnitType.Pixel)
            BuildListBox1ClientSideEvents(ctrl.ClientSideEvents)
            Return ctrl
        End Function

        ''' <summary>
        ''' The delete button, like the type save button, sets no OnClientClick. Both post back
        ''' without the client validation that the add button runs.
        ''' </summary>
        Private Function BuildControlButton_tixing_del() As Button
            Dim ctrl As New Button()
            Button_tixing_del = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Button_tixing_del"
            ctrl.Text = "删除"
            AddHandler ctrl.Click, AddressOf Button_tixing_del_Click
            Return ctrl
        End Function

        Private Function BuildControlASPxLabel6() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel6 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel6"
            ctrl.Text = "题型描述："
            Return ctrl
        End Function

        ''' <summary>
        ''' Multi-line description box for a type, 200 by 144px. It has no validation.
        ''' </summary>
        Private Function BuildControlASPxMemo_tixing_title() As ASPxMemo
            Dim ctrl As New ASPxMemo()
            ASPxMemo_tixing_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxMemo_tixing_title"
            ctrl.Height = New Unit(144.0R, UnitType.Pixel)
            ctrl.Width = New Unit(200.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' The type tab's save button posts to Button_tixing_save_Click. It has no validation group
        ''' and no client check.
        ''' </summary>
        Private Function BuildControlButton_tixing_save() As Button
            Dim ctrl As New Button()
            Button_tixing_save = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Button_tixing_save"
            ctrl.Text = "保存"
            ctrl.Width = New Unit(86.0R, UnitType.Pixel)
            AddHandler ctrl.Click, AddressOf Button_tixing_save_Click
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the type tab. The panel has a fixed height of 50px and spans the full width of
        ''' the tab. The table opens inline with id "tixingTable". The markup after the add button,
        ''' after the delete button, after the memo and after the save button comes from the shared
        ''' string resource.
        ''' </summary>
        Private Function BuildControlPanel2() As Panel
            Dim ctrl As New Panel()
            Panel2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Panel2"
            ctrl.Height = New Unit(50.0R, UnitType.Pixel)
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <table style=""width: 100%"" id=""tixingTable"">" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim typeLabel As ASPxLabel = BuildControlASPxLabel5()
            parser.AddParsedSubObject(typeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim typeBox As ASPxTextBox = BuildControlASPxTextBox_tixing()
            parser.AddParsedSubObject(typeBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim addButton As Button = BuildControlButton_tixing_add()
            parser.AddParsedSubObject(addButton)
            ' Resource markup separates the add button from the list box. Their relative layout is
            ' defined there rather than in this method.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32251, 418, True))
            Dim typeList As ASPxListBox = BuildControlASPxListBox1()
            parser.AddParsedSubObject(typeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim deleteButton As Button = BuildControlButton_tixing_del()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32669, 279, True))
            Dim typeTitleLabel As ASPxLabel = BuildControlASPxLabel6()
            parser.AddParsedSubObject(typeTitleLabel)
            ' An inline line-break-and-indent literal is the only thing between the description
            ' caption and the memo.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim typeTitleMemo As ASPxMemo = BuildControlASPxMemo_tixing_title()
            parser.AddParsedSubObject(typeTitleMemo)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32948, 467, True))
            Dim saveButton As Button = BuildControlButton_tixing_save()
            parser.AddParsedSubObject(saveButton)
            ' The closing markup after the save button also comes from the resource. No inline
            ' literal in this method closes tixingTable.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33415, 936, True))
            Return ctrl
        End Function

        Private Sub BuildTixingTabControls(ByVal controls As ControlCollection)
            Dim panel As Panel = BuildControlPanel2()
            controls.Add(panel)
        End Sub

        ''' <summary>
        ''' Builds the "试题类型" (question type) tab, added second, at index 1.
        ''' </summary>
        Private Function BuildTixingTab() As TabPage
            Dim page As New TabPage()
            page.Text = "试题类型"
            BuildTixingTabControls(page.Controls)
            Return page
        End Function

        Private Function BuildControlASPxLabel8() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel8 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel8"
            ' The caption reads "Difficulty level:" and labels the level box in the first row.
            ctrl.Text = "难度级别："
            Return ctrl
        End Function

        ''' <summary>
        ''' Makes the difficulty level mandatory, with the "cannot be empty" message.
        ''' </summary>
        Private Sub BuildNanduRequiredField(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "不能为空！"
            pattern.IsRequired = True
        End Sub

        ''' <summary>
        ''' Accepts only positive integers written without a leading zero. For example, "1" and "25"
        ''' match, while "0", "07", "-3", "2.5" and " 4" fail and show "请输入正整数！" ("enter a positive
        ''' integer").
        ''' </summary>
        Private Sub BuildNanduRegularExpression(ByVal pattern As RegularExpressionValidationPattern)
            pattern.ErrorText = "请输入正整数！"
            pattern.ValidationExpression = "^[1-9]\d*$"
        End Sub

        ''' <summary>
        ''' Puts the box in validation group "nandu", the same group set on Button_SaveNanDu, and
        ''' turns on CausesValidation. The general ErrorText repeats the regular-expression message.
        ''' </summary>
        Private Sub BuildNanduValidation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            settings.CausesValidation = True
            settings.ErrorText = "请输入正整数！"
            settings.ValidationGroup = "nandu"
            BuildNanduRequiredField(settings.RequiredField)
            BuildNanduRegularExpression(settings.RegularExpression)
        End Sub

        ''' <summary>
        ''' Difficulty level box, 170px wide. It is checked for both emptiness and the
        ''' positive-integer pattern.
        ''' </summary>
        Private Function BuildControlASPxTextBox_nandu() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_nandu = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxTextBox_nandu"
            ctrl.Width = New Unit(170.0R, UnitType.Pixel)
            BuildNanduValidation(ctrl.ValidationSettings)
            Return ctrl
        End Function

        Private Function BuildControlASPxLabel9() As ASPxLabel
            Dim ctrl As New ASPxLabel()
            ASPxLabel9 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel9"
            ctrl.Text = "级别描述："
            Return ctrl
        End Function

        ''' <summary>
        ''' Multi-line level description, 308 by 145px. It has no validation, so it may be left
        ''' empty.
        ''' </summary>
        Private Function BuildControlASPxMemo_nandu_title() As ASPxMemo
            Dim ctrl As New ASPxMemo()
            ASPxMemo_nandu_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxMemo_nandu_title"
            ctrl.Height = New Unit(145.0R, UnitType.Pixel)
            ctrl.Width = New Unit(308.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' The difficulty save button's ValidationGroup "nandu" matches the level box's group. Its
        ''' OnClientClick validates editors under "nanduTable", so an empty or non-positive-integer
        ''' level cancels the postback to Button_SaveNanDu_Click.
        ''' </summary>
        Private Function BuildControlButton_SaveNanDu() As Button
            Dim ctrl As New Button()
            Button_SaveNanDu = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Button_SaveNanDu"
            ctrl.Text = "保存"
            ctrl.Width = New Unit(104.0R, UnitType.Pixel)
            ctrl.ValidationGroup = "nandu"
            ctrl.OnClientClick = "return ASPxClientEdit.ValidateEditorsInContainerById('nanduTable');"
            AddHandler ctrl.Click, AddressOf Button_SaveNanDu_Click
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the difficulty tab as a table with id "nanduTable". The first row holds the level
        ''' caption, the level box and an empty cell. The second row holds the description caption
        ''' and a memo cell that spans two rows. The markup before the save button comes from the
        ''' shared resource, and the final inline literal closes the row and the table.
        ''' </summary>
        Private Function BuildControlPanel3() As Panel
            Dim ctrl As New Panel()
            Panel3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Panel3"
            ctrl.Height = New Unit(50.0R, UnitType.Pixel)
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <table style=""width: 100%"" id=""nanduTable"">" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim levelLabel As ASPxLabel = BuildControlASPxLabel8()
            parser.AddParsedSubObject(levelLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td align=""left"">" & vbCrLf & "                                "))
            Dim levelBox As ASPxTextBox = BuildControlASPxTextBox_nandu()
            parser.AddParsedSubObject(levelBox)
            ' This literal also fills the first row's third cell with a non-breaking space so the
            ' empty cell still renders.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                &nbsp;</td>" & vbCrLf & "                        </tr>" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim levelTitleLabel As ASPxLabel = BuildControlASPxLabel9()
            parser.AddParsedSubObject(levelTitleLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td rowspan=""2"" align=""left"">" & vbCrLf & "                                "))
            Dim levelTitleMemo As ASPxMemo = BuildControlASPxMemo_nandu_title()
            parser.AddParsedSubObject(levelTitleMemo)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34351, 479, True))
            Dim saveButton As Button = BuildControlButton_SaveNanDu()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                "))
            Return ctrl
        End Function

        Private Sub BuildNanduTabControls(ByVal controls As ControlCollection)
            Dim panel As Panel = BuildControlPanel3()
            controls.Add(panel)
        End Sub

        ''' <summary>
        ''' Builds the "试题难度" (question difficulty) tab, added last, at index 2.
        ''' </summary>
        Private Function BuildNanduTab() As TabPage
            Dim page As New TabPage()
            page.Text = "试题难度"
            BuildNanduTabControls(page.Controls)
            Return page
        End Function

        ''' <summary>
        ''' The order of these calls sets the tab indexes: range 0, type 1, difficulty 2. Reordering
        ''' them changes which tab ActiveTabIndex 0 opens.
        ''' </summary>
        Private Sub BuildTabPages(ByVal pages As TabPageCollection)
            Dim fanweiPage As TabPage = BuildFanweiTab()
            pages.Add(fanweiPage)
            Dim tixingPage As TabPage = BuildTixingTab()
            pages.Add(tixingPage)
            Dim nanduPage As TabPage = BuildNanduTab()
            pages.Add(nanduPage)
        End Sub

        ''' <summary>
        ''' Root page control, 521 by 317px. It opens on the first tab added by BuildTabPages.
        ''' </summary>
        Private Function BuildControlASPxPageControl1() As ASPxPageControl
            Dim ctrl As New ASPxPageControl()
            ASPxPageControl1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxPageControl1"
            ctrl.ActiveTabIndex = 0
            ctrl.Height = New Unit(317.0R, UnitType.Pixel)
            ctrl.Width = New Unit(521.0R, UnitType.Pixel)
            BuildTabPages(ctrl.TabPages)
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the page control as the only server control of the user control, followed by two
        ''' line breaks and a non-breaking space.
        ''' </summary>
        Private Sub BuildControlTree(ByVal container As control_setshitiinfo_ascx)
            Dim pageControl As ASPxPageControl = BuildControlASPxPageControl1()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(pageControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "&nbsp;" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The base initialization runs first. The instance is then pointed at the shared resource
        ''' before BuildControlTree runs, because the resource-based literals inside the tree read
        ''' their markup from it during construction.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
        End Sub
    End Class
End Namespace
