Option Strict On
Option Explicit On

Imports Business
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Compilation
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxGridView

Namespace Global.ASP
''' <summary>
''' Builds the control tree of a user control that shows one record from the [user] table, as an
''' ASPxGridView bound to a SqlDataSource whose select filters on 姓名. FrameworkInitialize calls
''' BuildControlTree, which first creates the grid (columns, command texts, pager, edit mode and a
''' custom data-row template) and then the data source with its delete, update and insert commands
''' and parameters. Each data row is drawn by the template as an HTML table made of three
''' DataBoundLiteralControl pieces, whose DataBinding handlers fill in the row's encoded field
''' values. The delete piece is rendered only for members of the Admin role. The binding handlers
''' depend on the ASPxGridView1 field, which BuildGridView sets before any row binds.
''' </summary>
Public Class control_lookuserinfo_other_ascx
    Inherits Control_LookUserInfo_Other

    ''' <summary>
    ''' Shared across all instances, so only the first instance constructed in the application
    ''' domain reads the string resource, and later instances reuse it.
    ''' </summary>
    Private Shared initialized As Boolean
    ''' <summary>
    ''' Filled once in the constructor and later passed to SetStringResourcePointer in
    ''' FrameworkInitialize, so it must be set before any instance initializes its control tree.
    ''' </summary>
    Private Shared stringResource As Object

    ''' <summary>
    ''' Sets the control's virtual path and loads the shared string resource on first construction;
    ''' FrameworkInitialize, which runs after construction, relies on stringResource already being
    ''' populated.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Control/LookUserInfo_Other.ascx"
        If Not initialized Then
            stringResource = Me.ReadStringResource()
            initialized = True
        End If
    End Sub

    ''' <summary>
    ''' The literal holds 13 static strings and 12 data-bound slots, rendered alternately: static 0,
    ''' bound 0, static 1, bound 1, and so on up to bound 11, then static 12. So bound 0 lands in
    ''' the image URL after "id=", and bound 1 lands after the first caption cell. Adding a field
    ''' means raising both counts and shifting every later index, both here and in
    ''' BindDataRowHeader.
    ''' </summary>
    Private Function BuildDataRowHeader() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(13, 12)
        literal.TemplateControl = Me
        ' Static 0 opens the wrapper div and the table and stops inside a single-quoted src
        ' attribute, so bound slot 0 becomes the query value of the image URL.
        literal.SetStaticString(0, vbCrLf & "                <div style=""padding-right: 5px; padding-left: 5px; padding-bottom: 5px; padding-top: 5px"">" & vbCrLf &
            "                    <table class=""templatetable"" cellspacing=""1"" cellpadding=""2""  width=""100%"">" & vbCrLf &
            "                        <tbody>" & vbCrLf &
            "                        <tr>" & vbCrLf &
            "                            <td rowspan=""5""><img alt="""" src='GetUserImage.aspx?id=")
        literal.SetStaticString(1, "' width=""100"" /></td>" & vbCrLf &
            "                            <td class=""templatecaption"">姓名：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(2, "</td>" & vbCrLf &
            "                            <td class=""templatecaption"">性别：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(3, "</td>" & vbCrLf &
            "                        </tr>" & vbCrLf &
            "                        <tr>" & vbCrLf &
            "                            <td class=""templatecaption"">职务：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(4, "</td>" & vbCrLf &
            "                            <td class=""templatecaption"">电话：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(5, "</td>" & vbCrLf &
            "                        </tr>" & vbCrLf &
            "                        <tr>" & vbCrLf &
            "                            <td class=""templatecaption"">主页：</td>" & vbCrLf &
            "                            <td><a href=""")
        ' Static 6 closes the double-quoted href that bound slot 5 fills, which is why that slot
        ' goes through attribute encoding; bound slot 6 becomes the visible link text.
        literal.SetStaticString(6, """ target=""_blank"">")
        literal.SetStaticString(7, "</a></td>" & vbCrLf &
            "                            <td class=""templatecaption"">q q：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(8, "</td>" & vbCrLf &
            "                        </tr>" & vbCrLf &
            "                        <tr>" & vbCrLf &
            "                            <td class=""templatecaption"">添加试题：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(9, "</td>" & vbCrLf &
            "                            <td class=""templatecaption"">生成试卷：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(10, "</td>" & vbCrLf &
            "                        </tr>" & vbCrLf &
            "                        <tr>" & vbCrLf &
            "                            <td class=""templatecaption"">上传文件：</td>" & vbCrLf &
            "                            <td>")
        literal.SetStaticString(11, "</td>" & vbCrLf &
            "                            <td class=""templatecaption"">下载文件：</td>" & vbCrLf &
            "                            <td>")
        ' Static 12 ends by opening an HTML comment with "<!-- ", and the edit-link literal's
        ' first static string begins with "-->". Whatever renders between them, including the
        ' delete link, therefore sits inside that comment in the output, so the three pieces must
        ' stay in this order.
        literal.SetStaticString(12, "</td>" & vbCrLf &
            "                        </tr>" & vbCrLf &
            "                       <tr>" & vbCrLf &
            "                            <td colspan=""5"" style=""text-align:right; padding:2px 2px 2px 2px"">" & vbCrLf &
            "                            " & vbCrLf &
            "                           <!-- ")
        ' The data-bound slots are filled only when DataBinding fires, that is, when the grid
        ' binds the row; until then they hold nothing.
        AddHandler literal.DataBinding, AddressOf BindDataRowHeader
        Return literal
    End Function

    ''' <summary>
    ''' Fills slots 0 to 11 from the row being bound; Me.Eval resolves against the current data
    ''' item, which inside the grid template is that row. Each slot is followed by the static string
    ''' one index higher, so slot 5 (主页 used as the href) is followed by static 6.
    ''' </summary>
    Public Sub BindDataRowHeader(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewDataRowTemplateContainer = CType(literal.BindingContainer, GridViewDataRowTemplateContainer)
        literal.SetDataBoundString(0, EncodeText(Me.Eval("id")))
        literal.SetDataBoundString(1, EncodeText(Me.Eval("姓名")))
        literal.SetDataBoundString(2, EncodeText(Me.Eval("性别")))
        literal.SetDataBoundString(3, EncodeText(Me.Eval("职务")))
        literal.SetDataBoundString(4, EncodeText(Me.Eval("电话")))
        ' The same 主页 value feeds both the href (slot 5, through EncodeLink) and the visible text
        ' (slot 6, through plain HTML encoding). A value that EncodeLink rejects still shows as
        ' text but produces an empty href.
        literal.SetDataBoundString(5, EncodeLink(Me.Eval("主页")))
        literal.SetDataBoundString(6, EncodeText(Me.Eval("主页")))
        literal.SetDataBoundString(7, EncodeText(Me.Eval("qq")))
        literal.SetDataBoundString(8, EncodeText(Me.Eval("添加试题数")))
        literal.SetDataBoundString(9, EncodeText(Me.Eval("生成试卷数")))
        literal.SetDataBoundString(10, EncodeText(Me.Eval("上传文件数")))
        literal.SetDataBoundString(11, EncodeText(Me.Eval("下载文件数")))
    End Sub

    ''' <summary>
    ''' Null and DBNull both convert to an empty string, so a missing field renders as an empty
    ''' cell; a value such as "&lt;b&gt;" is written out as "&amp;lt;b&amp;gt;".
    ''' </summary>
    Private Shared Function EncodeText(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(value, CultureInfo.CurrentCulture))
    End Function

    Private Shared Function EncodeLink(ByVal value As Object) As String
        Dim text As String = Convert.ToString(value, CultureInfo.CurrentCulture)
        If Not Regex.IsMatch(text, "^https?://", RegexOptions.IgnoreCase) Then
            Return String.Empty
        End If
        ' Attribute encoding escapes the double quote, so the value cannot close the href
        ' attribute that static string 5 opens.
        Return HttpUtility.HtmlAttributeEncode(text)
    End Function

    ''' <summary>
    ''' Three static strings around two bound slots produce onclick code that asks for confirmation
    ''' and then calls aspxGVDeleteRow with the grid's client ID and the row's visible index.
    ''' </summary>
    Private Function BuildDeleteLink() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(3, 2)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                <a href=""javascript:void(0)""  onclick=""if(confirm('确定要删除用户及此用户的试题及其它所有信息吗？')){ aspxGVDeleteRow('")
        literal.SetStaticString(1, "',")
        literal.SetStaticString(2, ");}"">删除</a>" & vbCrLf & "                            ")
        AddHandler literal.DataBinding, AddressOf BindDeleteLink
        Return literal
    End Function

    Public Sub BindDeleteLink(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewDataRowTemplateContainer = CType(literal.BindingContainer, GridViewDataRowTemplateContainer)
        ' For example, if the grid's ClientID is G and the row's key maps to visible index 3, the
        ' rendered call is aspxGVDeleteRow('G',3); the ID is inserted without encoding between
        ' single quotes.
        literal.SetDataBoundString(0, Convert.ToString(ASPxGridView1.ClientID, CultureInfo.CurrentCulture))
        ' FindVisibleIndexByKeyValue maps the row's ID, which is the grid's KeyFieldName, to the
        ' visible index that the client-side grid functions take.
        literal.SetDataBoundString(1, Convert.ToString(ASPxGridView1.FindVisibleIndexByKeyValue(Me.Eval("ID")), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Closes the HTML comment that the header opened, emits the 编辑 link, and then wraps the 添加
    ''' link in a comment of its own. It also closes the tbody, table and div that the header
    ''' opened, so this piece must always render last.
    ''' </summary>
    Private Function BuildEditLinks() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(4, 3)
        literal.TemplateControl = Me
        literal.SetStaticString(0, "-->" & vbCrLf & "                                 <a href=""javascript:aspxGVStartEditRow('")
        literal.SetStaticString(1, "',")
        literal.SetStaticString(2, ")"" >编辑</a>" & vbCrLf & vbCrLf &
            "                                 <!--" & vbCrLf &
            "                            <a href=""javascript:aspxGVAddNewRow('")
        literal.SetStaticString(3, "')"" >添加</a>" & vbCrLf &
            "                                -->" & vbCrLf &
            "                            </td>" & vbCrLf &
            "                        </tr>" & vbCrLf &
            "                       </TBODY>" & vbCrLf &
            "                   </TABLE>" & vbCrLf &
            "              </DIV>" & vbCrLf &
            "              " & vbCrLf &
            "         ")
        AddHandler literal.DataBinding, AddressOf BindEditLinks
        Return literal
    End Function

    Public Sub BindEditLinks(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewDataRowTemplateContainer = CType(literal.BindingContainer, GridViewDataRowTemplateContainer)
        ' Slots 0 and 1 form aspxGVStartEditRow('G',index) in the same way as the delete call;
        ' slot 2 repeats the client ID for the aspxGVAddNewRow call inside the comment.
        literal.SetDataBoundString(0, Convert.ToString(ASPxGridView1.ClientID, CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(ASPxGridView1.FindVisibleIndexByKeyValue(Me.Eval("ID")), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(ASPxGridView1.ClientID, CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Adds the three literals to the template container in a fixed order. RenderDataRowTemplate
    ''' addresses them by position 0, 1 and 2, so reordering or inserting children here changes what
    ''' each index renders.
    ''' </summary>
    Private Sub BuildDataRowTemplate(ByVal ctrl As Control)
        Dim header As DataBoundLiteralControl = BuildDataRowHeader()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(header)
        Dim deleteLink As DataBoundLiteralControl = BuildDeleteLink()
        parser.AddParsedSubObject(deleteLink)
        Dim editLinks As DataBoundLiteralControl = BuildEditLinks()
        parser.AddParsedSubObject(editLinks)
        ' Replacing the render method means only what RenderDataRowTemplate writes reaches the
        ' output; the delete literal stays a child and is still data-bound even when it is not
        ' written.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderDataRowTemplate))
    End Sub

    Private Sub RenderDataRowTemplate(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(writer)
        ' The delete link is written only for users in the Admin role. For everyone else, the
        ' header's "<!-- " is followed directly by the edit literal's "-->". The user name comes
        ' from Membership.GetUser() for the current request.
        If Roles.IsUserInRole(Membership.GetUser().UserName, "Admin") Then
            parameterContainer.Controls(1).RenderControl(writer)
        End If
        parameterContainer.Controls(2).RenderControl(writer)
    End Sub

    Private Sub BuildTemplates(ByVal templates As GridViewTemplates)
        ' Wraps BuildDataRowTemplate in a compiled template so the grid runs it once per data row
        ' it displays.
        templates.DataRow = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildDataRowTemplate))
    End Sub

    Private Sub BuildIdEditFormSettings(ByVal settings As GridColumnEditFormSettings)
        settings.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' ID is the grid's key field. It is hidden in the grid and excluded from the edit form, but it
    ''' is still selected so that keys and FindVisibleIndexByKeyValue can resolve rows.
    ''' </summary>
    Private Function BuildIdColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "ID"
        column.FieldName = "ID"
        column.ReadOnly = True
        column.Visible = False
        column.VisibleIndex = 0
        BuildIdEditFormSettings(column.EditFormSettings)
        Return column
    End Function

    ''' <summary>
    ''' Shares VisibleIndex 0 with the hidden ID column, so it is the first column shown; being
    ''' read-only, it cannot be changed through the edit form.
    ''' </summary>
    Private Function BuildNameColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "姓名"
        column.FieldName = "姓名"
        column.ReadOnly = True
        column.VisibleIndex = 0
        Return column
    End Function

    Private Sub BuildSexRequiredField(ByVal pattern As RequiredFieldValidationPattern)
        pattern.ErrorText = "请选择性别！"
    End Sub

    Private Sub BuildSexValidationSettings(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
        settings.CausesValidation = True
        BuildSexRequiredField(settings.RequiredField)
    End Sub

    Private Function BuildMaleItem() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "男"
        item.ValueString = "男"
        Return item
    End Function

    Private Function BuildFemaleItem() As ListEditItem
        Dim item As New ListEditItem()
        item.Text = "女"
        item.ValueString = "女"
        Return item
    End Function

    Private Sub BuildSexItems(ByVal items As ListEditItemCollection)
        Dim maleItem As ListEditItem = BuildMaleItem()
        items.Add(maleItem)
        Dim femaleItem As ListEditItem = BuildFemaleItem()
        items.Add(femaleItem)
    End Sub

    ''' <summary>
    ''' The combo box offers exactly the two items built below; the required-field rule shows 请选择性别！
    ''' when no item is chosen, and input is limited to 4 characters.
    ''' </summary>
    Private Sub BuildSexComboBoxProperties(ByVal properties As ComboBoxProperties)
        properties.MaxLength = 4
        BuildSexValidationSettings(properties.ValidationSettings)
        BuildSexItems(properties.Items)
    End Sub

    Private Function BuildSexColumn() As GridViewDataComboBoxColumn
        Dim column As New GridViewDataComboBoxColumn()
        column.Caption = "性别"
        column.FieldName = "性别"
        column.Name = "sex"
        column.VisibleIndex = 1
        BuildSexComboBoxProperties(column.PropertiesComboBox)
        Return column
    End Function

    Private Function BuildPositionColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "职务"
        column.FieldName = "职务"
        column.VisibleIndex = 2
        Return column
    End Function

    Private Sub BuildPhoneRegularExpression(ByVal pattern As RegularExpressionValidationPattern)
        pattern.ErrorText = "*"
    End Sub

    ''' <summary>
    ''' ErrorDisplayMode.Text shows the error as plain text next to the editor, so the single
    ''' character "*" set below is what appears.
    ''' </summary>
    Private Sub BuildPhoneValidationSettings(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
        settings.ErrorDisplayMode = ErrorDisplayMode.Text
        BuildPhoneRegularExpression(settings.RegularExpression)
    End Sub

    Private Sub BuildPhoneProperties(ByVal properties As TextBoxProperties)
        BuildPhoneValidationSettings(properties.ValidationSettings)
    End Sub

    Private Function BuildPhoneColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "电话"
        column.FieldName = "电话"
        column.VisibleIndex = 3
        BuildPhoneProperties(column.PropertiesTextEdit)
        Return column
    End Function

    Private Sub BuildHomepageRegularExpression(ByVal pattern As RegularExpressionValidationPattern)
        pattern.ErrorText = "请输入正确的网络地址，例：http://www.baidu.com"
        pattern.ValidationExpression = "http(s)?://([\w-]+\.)+[\w-]+(/[\w- ./?%&=]*)?"
    End Sub

    Private Sub BuildHomepageValidationSettings(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
        BuildHomepageRegularExpression(settings.RegularExpression)
    End Sub

    Private Sub BuildHomepageProperties(ByVal properties As TextBoxProperties)
        BuildHomepageValidationSettings(properties.ValidationSettings)
    End Sub

    Private Function BuildHomepageColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "主页"
        column.FieldName = "主页"
        column.VisibleIndex = 4
        BuildHomepageProperties(column.PropertiesTextEdit)
        Return column
    End Function

    Private Sub BuildQQRegularExpression(ByVal pattern As RegularExpressionValidationPattern)
        pattern.ErrorText = "错误的QQ号码。"
        ' The first character must be 1 to 9 and every later character a digit. "10001" matches,
        ' with [1-9] taking the leading 1 and [0-9]* taking the rest, while "0123" and "12a" do
        ' not.
        pattern.ValidationExpression = "^[1-9]*[1-9][0-9]*$"
    End Sub

    Private Sub BuildQQValidationSettings(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
        BuildQQRegularExpression(settings.RegularExpression)
    End Sub

    Private Sub BuildQQProperties(ByVal properties As TextBoxProperties)
        BuildQQValidationSettings(properties.ValidationSettings)
    End Sub

    Private Function BuildQQColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "QQ"
        column.FieldName = "QQ"
        column.VisibleIndex = 5
        BuildQQProperties(column.PropertiesTextEdit)
        Return column
    End Function

    Private Sub BuildAddedQuestionsEditFormSettings(ByVal settings As GridColumnEditFormSettings)
        settings.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Like the other three count columns, this one is read-only and hidden from the edit form, so
    ''' the form never offers it for input, while the grid can still display and filter it.
    ''' </summary>
    Private Function BuildAddedQuestionsColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "添加试题数"
        column.FieldName = "添加试题数"
        column.ReadOnly = True
        column.VisibleIndex = 6
        BuildAddedQuestionsEditFormSettings(column.EditFormSettings)
        Return column
    End Function

    Private Sub BuildGeneratedPapersEditFormSettings(ByVal settings As GridColumnEditFormSettings)
        settings.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function BuildGeneratedPapersColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "生成试卷数"
        column.FieldName = "生成试卷数"
        column.ReadOnly = True
        column.VisibleIndex = 7
        BuildGeneratedPapersEditFormSettings(column.EditFormSettings)
        Return column
    End Function

    Private Sub BuildUploadedFilesProperties(ByVal properties As TextBoxProperties)
        ' Keeps an empty edited value as an empty string instead of turning it into null for this
        ' column.
        properties.ConvertEmptyStringToNull = False
    End Sub

    Private Sub BuildUploadedFilesEditFormSettings(ByVal settings As GridColumnEditFormSettings)
        settings.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function BuildUploadedFilesColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "上传文件数"
        column.FieldName = "上传文件数"
        column.ReadOnly = True
        column.VisibleIndex = 8
        BuildUploadedFilesProperties(column.PropertiesTextEdit)
        BuildUploadedFilesEditFormSettings(column.EditFormSettings)
        Return column
    End Function

    Private Sub BuildDownloadedFilesEditFormSettings(ByVal settings As GridColumnEditFormSettings)
        settings.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function BuildDownloadedFilesColumn() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "下载文件数"
        column.FieldName = "下载文件数"
        column.ReadOnly = True
        column.VisibleIndex = 9
        BuildDownloadedFilesEditFormSettings(column.EditFormSettings)
        Return column
    End Function

    Private Sub BuildUpdateButton(ByVal button As GridViewCommandColumnButton)
        button.Text = "更新"
    End Sub

    Private Sub BuildClearFilterButton(ByVal button As GridViewCommandColumnButton)
        button.Visible = True
    End Sub

    Private Sub BuildCancelButton(ByVal button As GridViewCommandColumnButton)
        button.Text = "取消"
    End Sub

    Private Sub BuildEditButton(ByVal button As GridViewCommandColumnButton)
        button.Visible = True
    End Sub

    ''' <summary>
    ''' Placed at index 10, after the last data column. Its update and cancel button texts match the
    ''' CommandUpdate and CommandCancel texts set in BuildSettingsText.
    ''' </summary>
    Private Function BuildCommandColumn() As GridViewCommandColumn
        Dim column As New GridViewCommandColumn()
        column.VisibleIndex = 10
        BuildUpdateButton(column.UpdateButton)
        BuildClearFilterButton(column.ClearFilterButton)
        BuildCancelButton(column.CancelButton)
        BuildEditButton(column.EditButton)
        Return column
    End Function

    ''' <summary>
    ''' Columns are added in ascending VisibleIndex order. With AutoGenerateColumns off, these
    ''' columns alone decide which fields the edit form and the filter work with; the data-row
    ''' template draws the row itself.
    ''' </summary>
    Private Sub BuildColumns(ByVal columns As GridViewColumnCollection)
        Dim idColumn As GridViewDataTextColumn = BuildIdColumn()
        columns.Add(idColumn)
        Dim nameColumn As GridViewDataTextColumn = BuildNameColumn()
        columns.Add(nameColumn)
        Dim sexColumn As GridViewDataComboBoxColumn = BuildSexColumn()
        columns.Add(sexColumn)
        Dim positionColumn As GridViewDataTextColumn = BuildPositionColumn()
        columns.Add(positionColumn)
        Dim phoneColumn As GridViewDataTextColumn = BuildPhoneColumn()
        columns.Add(phoneColumn)
        Dim homepageColumn As GridViewDataTextColumn = BuildHomepageColumn()
        columns.Add(homepageColumn)
        Dim qqColumn As GridViewDataTextColumn = BuildQQColumn()
        columns.Add(qqColumn)
        Dim addedQuestionsColumn As GridViewDataTextColumn = BuildAddedQuestionsColumn()
        columns.Add(addedQuestionsColumn)
        Dim generatedPapersColumn As GridViewDataTextColumn = BuildGeneratedPapersColumn()
        columns.Add(generatedPapersColumn)
        Dim uploadedFilesColumn As GridViewDataTextColumn = BuildUploadedFilesColumn()
        columns.Add(uploadedFilesColumn)
        Dim downloadedFilesColumn As GridViewDataTextColumn = BuildDownloadedFilesColumn()
        columns.Add(downloadedFilesColumn)
        Dim commandColumn As GridViewCommandColumn = BuildCommandColumn()
        columns.Add(commandColumn)
    End Sub

    Private Sub BuildSettingsText(ByVal settings As ASPxGridViewTextSettings)
        settings.CommandCancel = "取消"
        settings.CommandUpdate = "更新"
        settings.CommandEdit = "编辑"
        settings.CommandClearFilter = "清除"
        settings.CommandDelete = "删除"
        settings.CommandNew = "添加"
        settings.CommandSelect = "选择"
    End Sub

    Private Sub BuildSettingsPager(ByVal settings As ASPxGridViewPagerSettings)
        ' Page size 1 with the pager hidden means the grid shows only the first record of the
        ' filtered select and offers no paging controls.
        settings.PageSize = 1
        settings.Visible = False
    End Sub

    Private Sub BuildSettings(ByVal settings As ASPxGridViewSettings)
        settings.GridLines = System.Web.UI.WebControls.GridLines.Horizontal
    End Sub

    Private Sub BuildSettingsLoadingPanel(ByVal settings As ASPxGridViewLoadingPanelSettings)
        settings.Text = "读取数据&hellip;"
    End Sub

    Private Sub BuildSettingsEditing(ByVal settings As ASPxGridViewEditingSettings)
        ' EditForm mode opens a form built from the columns whose edit-form settings are not
        ' hidden; the template's 编辑 link opens it through aspxGVStartEditRow.
        settings.Mode = GridViewEditingMode.EditForm
    End Sub

    ''' <summary>
    ''' Assigns ASPxGridView1 before anything else, because the template binding handlers read
    ''' ASPxGridView1.ClientID and call FindVisibleIndexByKeyValue. The skin is applied before the
    ''' explicit settings below, so those settings take precedence over it.
    ''' </summary>
    Private Function BuildGridView() As ASPxGridView
        Dim grid As New ASPxGridView()
        ASPxGridView1 = grid
        grid.ApplyStyleSheetSkin(Me.Page)
        grid.ID = "ASPxGridView1"
        grid.AutoGenerateColumns = False
        grid.ClientInstanceName = "grid"
        ' Refers to the data source only by ID. BuildControlTree adds the SqlDataSource1 control
        ' after the grid as a sibling, and the ID is looked up when the grid binds, not at this
        ' point.
        grid.DataSourceID = "SqlDataSource1"
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        ' Must name the ID column that SelectCommand returns; the same value is what the @ID
        ' parameters of the delete and update commands receive.
        grid.KeyFieldName = "ID"
        grid.Settings.ShowColumnHeaders = True
        BuildTemplates(grid.Templates)
        BuildColumns(grid.Columns)
        BuildSettingsText(grid.SettingsText)
        BuildSettingsPager(grid.SettingsPager)
        BuildSettings(grid.Settings)
        BuildSettingsLoadingPanel(grid.SettingsLoadingPanel)
        BuildSettingsEditing(grid.SettingsEditing)
        Return grid
    End Function

    ''' <summary>
    ''' Int32 makes the key convert to an integer before the DELETE command runs against [ID].
    ''' </summary>
    Private Function BuildDeleteIdParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "ID"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Sub BuildDeleteParameters(ByVal parameters As ParameterCollection)
        Dim idParam As Parameter = BuildDeleteIdParameter()
        parameters.Add(idParam)
    End Sub

    Private Function BuildUpdateNameParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "姓名"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildUpdateSexParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "性别"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildUpdatePositionParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "职务"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildUpdatePhoneParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "电话"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildUpdateHomepageParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "主页"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildUpdateQQParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "QQ"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildUpdateAddedQuestionsParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "添加试题数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildUpdateGeneratedPapersParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "生成试卷数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildUpdateUploadedFilesParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "上传文件数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildUpdateDownloadedFilesParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "下载文件数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildUpdateIdParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "ID"
        param.Type = TypeCode.Int32
        Return param
    End Function

    ''' <summary>
    ''' Parameters are added in the same order as the placeholders in UpdateCommand, with the SET
    ''' fields first and ID last, which is what providers that bind parameters by position require.
    ''' </summary>
    Private Sub BuildUpdateParameters(ByVal parameters As ParameterCollection)
        Dim nameParam As Parameter = BuildUpdateNameParameter()
        parameters.Add(nameParam)
        Dim sexParam As Parameter = BuildUpdateSexParameter()
        parameters.Add(sexParam)
        Dim positionParam As Parameter = BuildUpdatePositionParameter()
        parameters.Add(positionParam)
        Dim phoneParam As Parameter = BuildUpdatePhoneParameter()
        parameters.Add(phoneParam)
        Dim homepageParam As Parameter = BuildUpdateHomepageParameter()
        parameters.Add(homepageParam)
        Dim qqParam As Parameter = BuildUpdateQQParameter()
        parameters.Add(qqParam)
        Dim addedQuestionsParam As Parameter = BuildUpdateAddedQuestionsParameter()
        parameters.Add(addedQuestionsParam)
        Dim generatedPapersParam As Parameter = BuildUpdateGeneratedPapersParameter()
        parameters.Add(generatedPapersParam)
        Dim uploadedFilesParam As Parameter = BuildUpdateUploadedFilesParameter()
        parameters.Add(uploadedFilesParam)
        Dim downloadedFilesParam As Parameter = BuildUpdateDownloadedFilesParameter()
        parameters.Add(downloadedFilesParam)
        Dim idParam As Parameter = BuildUpdateIdParameter()
        parameters.Add(idParam)
    End Sub

    Private Function BuildInsertNameParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "姓名"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildInsertSexParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "性别"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildInsertPositionParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "职务"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildInsertPhoneParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "电话"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildInsertHomepageParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "主页"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildInsertQQParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "QQ"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function BuildInsertAddedQuestionsParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "添加试题数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildInsertGeneratedPapersParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "生成试卷数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildInsertUploadedFilesParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "上传文件数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function BuildInsertDownloadedFilesParameter() As Parameter
        Dim param As New Parameter()
        param.Name = "下载文件数"
        param.Type = TypeCode.Int32
        Return param
    End Function

    ''' <summary>
    ''' Mirrors the INSERT column list one for one; there is no ID parameter because the insert does
    ''' not supply ID.
    ''' </summary>
    Private Sub BuildInsertParameters(ByVal parameters As ParameterCollection)
        Dim nameParam As Parameter = BuildInsertNameParameter()
        parameters.Add(nameParam)
        Dim sexParam As Parameter = BuildInsertSexParameter()
        parameters.Add(sexParam)
        Dim positionParam As Parameter = BuildInsertPositionParameter()
        parameters.Add(positionParam)
        Dim phoneParam As Parameter = BuildInsertPhoneParameter()
        parameters.Add(phoneParam)
        Dim homepageParam As Parameter = BuildInsertHomepageParameter()
        parameters.Add(homepageParam)
        Dim qqParam As Parameter = BuildInsertQQParameter()
        parameters.Add(qqParam)
        Dim addedQuestionsParam As Parameter = BuildInsertAddedQuestionsParameter()
        parameters.Add(addedQuestionsParam)
        Dim generatedPapersParam As Parameter = BuildInsertGeneratedPapersParameter()
        parameters.Add(generatedPapersParam)
        Dim uploadedFilesParam As Parameter = BuildInsertUploadedFilesParameter()
        parameters.Add(uploadedFilesParam)
        Dim downloadedFilesParam As Parameter = BuildInsertDownloadedFilesParameter()
        parameters.Add(downloadedFilesParam)
    End Sub

    ''' <summary>
    ''' Assigns SqlDataSource1 first and then sets the commands and parameters. All four commands
    ''' work on the [user] table and use the same bracketed column names that the grid columns bind
    ''' to.
    ''' </summary>
    Private Function BuildSqlDataSource() As SqlDataSource
        Dim dataSource As New SqlDataSource()
        SqlDataSource1 = dataSource
        dataSource.ID = "SqlDataSource1"
        dataSource.DeleteCommand = "DELETE FROM [user] WHERE [ID] = @ID"
        dataSource.InsertCommand = "INSERT INTO [user] ([姓名], [性别], [职务], [电话], [主页], [QQ], [添加试题数], [生成试卷数], [上传文件数], [下载文件数]) VALUES (@姓名, @性别, @职务, @电话, @主页, @QQ, @添加试题数, @生成试卷数, @上传文件数, @下载文件数)"
        ' Returns only rows whose 姓名 equals @姓名, together with the ID that the grid needs as its
        ' key.
        dataSource.SelectCommand = "SELECT [ID], [姓名], [性别], [职务], [电话], [主页], [QQ], [添加试题数], [生成试卷数], [上传文件数], [下载文件数] FROM [user] WHERE ([姓名] = @姓名)"
        dataSource.UpdateCommand = "UPDATE [user] SET [姓名] = @姓名, [性别] = @性别, [职务] = @职务, [电话] = @电话, [主页] = @主页, [QQ] = @QQ, [添加试题数] = @添加试题数, [生成试卷数] = @生成试卷数, [上传文件数] = @上传文件数, [下载文件数] = @下载文件数 WHERE [ID] = @ID"
        BuildDeleteParameters(dataSource.DeleteParameters)
        BuildUpdateParameters(dataSource.UpdateParameters)
        BuildInsertParameters(dataSource.InsertParameters)
        ' Mono restores view state only into parameter collections that exist; Page_Load adds the select one.
        dataSource.SelectParameters.Clear()
        ' Reads the ShiTiConnectionString entry from the application's connection strings, the
        ' same lookup that a ConnectionStrings expression in markup performs.
        dataSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
        Return dataSource
    End Function

    ''' <summary>
    ''' Adds the grid, a whitespace literal, the data source and a trailing literal in that order,
    ''' so the grid is the first child of this control and the data source comes after it.
    ''' </summary>
    Private Sub BuildControlTree(ByVal ctrl As control_lookuserinfo_other_ascx)
        Dim grid As ASPxGridView = BuildGridView()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf))
        Dim dataSource As SqlDataSource = BuildSqlDataSource()
        parser.AddParsedSubObject(dataSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs base initialization first, then points the control at the shared string resource, then
    ''' builds the children, so the grid and data source exist as soon as the control is
    ''' initialized.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(stringResource, 0)
        BuildControlTree(Me)
    End Sub
End Class
End Namespace
