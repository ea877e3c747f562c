' Builds the control tree of a user control that lists every row of the shiti table in a grid,
' lets the user filter, group, edit and delete rows, and opens each row's question or answer
' through client-side links. FrameworkInitialize points the control at a shared string resource
' and then calls __BuildControlTree, which adds the grid, four SqlDataSource controls, three child
' user controls and literal markup in render order. The grid and its combo-box columns find their
' data sources by ID string, so those IDs must stay in step. Row templates bind per row through
' DataBinding handlers that fill in pieces of link markup.
Imports Business
Imports System.Globalization
Imports System.Text
Imports System.Web
Imports System.Web.Compilation
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxGridView

Namespace Global.ASP
''' <summary>
''' Derives from Control_LookShiTiAll, whose members ASPxGridView1, SqlDataSource1,
''' SqlDataSource_user, SqlDataSource_tixing, SqlDataSource_nandu, ShowUserInfo1, WordContent1 and
''' CreateShiJuan1 are assigned while the tree is built.
''' </summary>
Public Class control_lookshitiall_ascx
    Inherits Control_LookShiTiAll

    ''' <summary>
    ''' Shared by all instances, so the string resource is read only by the first instance
    ''' constructed in the process. Later instances reuse it.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the resource handle from ReadStringResource. FrameworkInitialize hands it to
    ''' SetStringResourcePointer, and CreateResourceBasedLiteralControl reads its literal markup
    ''' from it.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' The virtual path must be set before FrameworkInitialize runs, because template and resource
    ''' lookups use it.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Control/LookShiTiAll.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Checkbox column for row selection. Client-side selection changes fire the SelectionChanged
    ''' handler set in __BuildControl__control65.
    ''' </summary>
    Private Function __BuildControl__control3() As GridViewCommandColumn
        Dim column As New GridViewCommandColumn()
        column.Caption = "选择"
        column.ShowSelectCheckbox = True
        column.VisibleIndex = 0
        Return column
    End Function

    ''' <summary>
    ''' Hides the column from the grid's edit form. Each data column except 来源, 描述 and 知识点 gets an
    ''' identical helper, so only those three fields show as editors when a row is edited.
    ''' </summary>
    Private Sub __BuildControl__control5(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function __BuildControl__control4() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "ID"
        column.FieldName = "ID"
        column.ReadOnly = True
        column.Visible = False
        column.VisibleIndex = 0
        __BuildControl__control5(column.EditFormSettings)
        Return column
    End Function

    ''' <summary>
    ''' DataBoundLiteralControl(3, 2) renders static 0, bound 0, static 1, bound 1, static 2 in that
    ''' order. Here bound 0 becomes the quoted JavaScript argument to OnShowUserInfo and bound 1
    ''' becomes the link text.
    ''' </summary>
    Private Function __BuildControl__control8() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(3, 2)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                <a href=""javascript:void(0)"" onclick=""OnShowUserInfo(this,'")
        literal.SetStaticString(1, "')"">")
        literal.SetStaticString(2, "</a>" & vbCrLf & "            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control8
        Return literal
    End Function

    ''' <summary>
    ''' Evaluates the same 添加者 value twice but encodes it differently. It is escaped for a
    ''' JavaScript string inside the onclick attribute and HTML-encoded for the visible link text.
    ''' </summary>
    Public Sub __DataBind__control8(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewDataItemTemplateContainer = CType(literal.BindingContainer, GridViewDataItemTemplateContainer)
        literal.SetDataBoundString(0, EncodeJsString(Convert.ToString(Me.Eval("添加者"), CultureInfo.CurrentCulture)))
        literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Me.Eval("添加者"), CultureInfo.CurrentCulture)))
    End Sub

    Private Shared Function EncodeJsString(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then
            Return String.Empty
        End If
        Dim builder As New StringBuilder(value.Length)
        For Each ch As Char In value
            ' Char.IsLetterOrDigit is Unicode-aware, so CJK ideographs pass through unchanged and
            ' only punctuation, spaces and symbols are escaped.
            If Char.IsLetterOrDigit(ch) Then
                builder.Append(ch)
            Else
                builder.Append("\u")
                ' Char is a UTF-16 code unit, so a character outside the BMP comes out as two
                ' escapes, one per surrogate. JavaScript rejoins them.
                builder.Append(Convert.ToInt32(ch).ToString("x4", CultureInfo.InvariantCulture))
            End If
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Template instantiation callback. The grid calls it once per data row with the cell's
    ''' container, and it adds a fresh literal whose DataBinding handler fills in that row's values.
    ''' </summary>
    Private Sub __BuildControl__control7(ByVal __ctrl As System.Web.UI.Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control8()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    ''' <summary>
    ''' The editor's item list comes from SqlDataSource_user, the distinct 添加者 values. DropDownList
    ''' style limits the filter-row and editor input to listed items.
    ''' </summary>
    Private Sub __BuildControl__control9(ByVal __ctrl As ComboBoxProperties)
        __ctrl.DataSourceID = "SqlDataSource_user"
        __ctrl.TextField = "添加者"
        __ctrl.ValueField = "添加者"
        __ctrl.DropDownStyle = DropDownStyle.DropDownList
    End Sub

    Private Sub __BuildControl__control10(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Shows 添加者 through the item template, as a link that opens user info, instead of plain text.
    ''' The combo-box properties still drive the filter row.
    ''' </summary>
    Private Function __BuildControl__control6() As GridViewDataComboBoxColumn
        Dim column As New GridViewDataComboBoxColumn()
        column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
        column.Caption = "添加者"
        column.FieldName = "添加者"
        column.VisibleIndex = 1
        __BuildControl__control9(column.PropertiesComboBox)
        __BuildControl__control10(column.EditFormSettings)
        Return column
    End Function

    Private Sub __BuildControl__control12(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' 范围1 has GroupIndex 0, and 范围2 through 范围4 have GroupIndex 1 to 3. The grid therefore opens
    ''' nested four levels deep, each level in ascending order. SortIndex matches GroupIndex so the
    ''' sort priority follows the same nesting.
    ''' </summary>
    Private Function __BuildControl__control11() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "学段"
        column.FieldName = "范围1"
        column.GroupIndex = 0
        column.SortIndex = 0
        column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        column.VisibleIndex = 2
        __BuildControl__control12(column.EditFormSettings)
        Return column
    End Function

    Private Sub __BuildControl__control14(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function __BuildControl__control13() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "年级"
        column.FieldName = "范围2"
        column.GroupIndex = 1
        column.SortIndex = 1
        column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        column.VisibleIndex = 3
        __BuildControl__control14(column.EditFormSettings)
        Return column
    End Function

    Private Sub __BuildControl__control16(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function __BuildControl__control15() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "科目"
        column.FieldName = "范围3"
        column.GroupIndex = 2
        column.SortIndex = 2
        column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        column.VisibleIndex = 4
        __BuildControl__control16(column.EditFormSettings)
        Return column
    End Function

    Private Sub __BuildControl__control18(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function __BuildControl__control17() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "版本"
        column.FieldName = "范围4"
        column.GroupIndex = 3
        column.SortIndex = 3
        column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        column.VisibleIndex = 5
        __BuildControl__control18(column.EditFormSettings)
        Return column
    End Function

    ''' <summary>
    ''' Same pattern as the 添加者 editor, but the list comes from SqlDataSource_tixing, the distinct
    ''' 题型 values.
    ''' </summary>
    Private Sub __BuildControl__control20(ByVal __ctrl As ComboBoxProperties)
        __ctrl.DataSourceID = "SqlDataSource_tixing"
        __ctrl.TextField = "题型"
        __ctrl.ValueField = "题型"
        __ctrl.DropDownStyle = DropDownStyle.DropDownList
    End Sub

    Private Sub __BuildControl__control21(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function __BuildControl__control19() As GridViewDataComboBoxColumn
        Dim column As New GridViewDataComboBoxColumn()
        column.Caption = "题型"
        column.FieldName = "题型"
        column.VisibleIndex = 6
        __BuildControl__control20(column.PropertiesComboBox)
        __BuildControl__control21(column.EditFormSettings)
        Return column
    End Function

    ''' <summary>
    ''' List from SqlDataSource_nandu. The update and insert parameters type 难度 as Int32, so the
    ''' chosen value must convert to an integer.
    ''' </summary>
    Private Sub __BuildControl__control23(ByVal __ctrl As ComboBoxProperties)
        __ctrl.DataSourceID = "SqlDataSource_nandu"
        __ctrl.DropDownStyle = DropDownStyle.DropDownList
        __ctrl.TextField = "难度"
        __ctrl.ValueField = "难度"
    End Sub

    Private Sub __BuildControl__control24(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Function __BuildControl__control22() As GridViewDataComboBoxColumn
        Dim column As New GridViewDataComboBoxColumn()
        column.Caption = "难度"
        column.FieldName = "难度"
        column.VisibleIndex = 7
        __BuildControl__control23(column.PropertiesComboBox)
        __BuildControl__control24(column.EditFormSettings)
        Return column
    End Function

    ''' <summary>
    ''' No EditFormSettings override here, so 来源 (and the two memo columns after it) remain editable
    ''' in the edit form.
    ''' </summary>
    Private Function __BuildControl__control25() As GridViewDataTextColumn
        Dim column As New GridViewDataTextColumn()
        column.Caption = "来源"
        column.FieldName = "来源"
        column.VisibleIndex = 8
        Return column
    End Function

    Private Function __BuildControl__control26() As GridViewDataMemoColumn
        Dim column As New GridViewDataMemoColumn()
        column.Caption = "描述"
        column.FieldName = "描述"
        column.VisibleIndex = 9
        Return column
    End Function

    Private Function __BuildControl__control27() As GridViewDataMemoColumn
        Dim column As New GridViewDataMemoColumn()
        column.Caption = "知识点"
        column.FieldName = "知识点"
        column.VisibleIndex = 10
        Return column
    End Function

    ''' <summary>
    ''' Same literal layout as the user link. Bound 0 becomes the row key and bound 1 a True/False
    ''' flag, both passed to ShowWordContent along with the fixed 'ask' mode.
    ''' </summary>
    Private Function __BuildControl__control30() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(3, 2)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                <a href=""javascript:void(0)"" onclick=""ShowWordContent(this,'ask','")
        literal.SetStaticString(1, "','")
        literal.SetStaticString(2, "')"">查看试题</a>" & vbCrLf & "            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control30
        Return literal
    End Function

    ''' <summary>
    ''' Builds the arguments for the question link from the row's key value and from whether the
    ''' current member wrote the row.
    ''' </summary>
    Public Sub __DataBind__control30(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewDataItemTemplateContainer = CType(literal.BindingContainer, GridViewDataItemTemplateContainer)
        ' KeyValue comes from KeyFieldName "ID". Example: a row with ID 17 renders
        ' ShowWordContent(this,'ask','17','True').
        literal.SetDataBoundString(0, Convert.ToString(container.KeyValue, CultureInfo.CurrentCulture))
        ' Trim drops leading and trailing spaces from the stored 添加者 before the comparison.
        ' Convert.ToString on the Boolean yields the text "True" or "False", which is what the
        ' client function receives.
        literal.SetDataBoundString(1, Convert.ToString(Me.Eval("添加者").ToString().Trim() = Membership.GetUser().UserName, CultureInfo.CurrentCulture))
    End Sub

    Private Sub __BuildControl__control29(ByVal __ctrl As System.Web.UI.Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control30()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    Private Sub __BuildControl__control31(ByVal __ctrl As DateEditProperties)
        __ctrl.DisplayFormatString = ""
    End Sub

    Private Sub __BuildControl__control32(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Has no FieldName, so the cell shows only the template's 查看试题 link and no field value. The
    ''' column is also kept out of the edit form.
    ''' </summary>
    Private Function __BuildControl__control28() As GridViewDataDateColumn
        Dim column As New GridViewDataDateColumn()
        column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control29))
        column.Caption = "问题"
        column.VisibleIndex = 11
        __BuildControl__control31(column.PropertiesDateEdit)
        __BuildControl__control32(column.EditFormSettings)
        Return column
    End Function

    ''' <summary>
    ''' Same as the question link except that the mode argument is 'answer' and the link text is
    ''' 查看答案.
    ''' </summary>
    Private Function __BuildControl__control35() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(3, 2)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "            <a href=""javascript:void(0)"" onclick=""ShowWordContent(this,'answer','")
        literal.SetStaticString(1, "','")
        literal.SetStaticString(2, "')"">查看答案</a>" & vbCrLf & "            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control35
        Return literal
    End Function

    ''' <summary>
    ''' Same arguments as __DataBind__control30. Changes to the ownership test should be made in
    ''' both places so the two links agree.
    ''' </summary>
    Public Sub __DataBind__control35(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewDataItemTemplateContainer = CType(literal.BindingContainer, GridViewDataItemTemplateContainer)
        literal.SetDataBoundString(0, Convert.ToString(container.KeyValue, CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(Me.Eval("添加者").ToString().Trim() = Membership.GetUser().UserName, CultureInfo.CurrentCulture))
    End Sub

    Private Sub __BuildControl__control34(ByVal __ctrl As System.Web.UI.Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control35()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    Private Sub __BuildControl__control36(ByVal __ctrl As DateEditProperties)
        __ctrl.DisplayFormatString = ""
    End Sub

    Private Sub __BuildControl__control37(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Template-only column like the question column, placed at VisibleIndex 12 right after it.
    ''' </summary>
    Private Function __BuildControl__control33() As GridViewDataDateColumn
        Dim column As New GridViewDataDateColumn()
        column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control34))
        column.Caption = "答案"
        column.VisibleIndex = 12
        __BuildControl__control36(column.PropertiesDateEdit)
        __BuildControl__control37(column.EditFormSettings)
        Return column
    End Function

    Private Sub __BuildControl__control39(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Localised captions for the clear and today buttons in the date picker's calendar, used by
    ''' the filter-row date editor.
    ''' </summary>
    Private Sub __BuildControl__control41(ByVal __ctrl As DateEditCalendarProperties)
        __ctrl.ClearButtonText = "清除"
        __ctrl.TodayButtonText = "今天"
    End Sub

    Private Sub __BuildControl__control40(ByVal __ctrl As DateEditProperties)
        __BuildControl__control41(__ctrl.CalendarProperties)
    End Sub

    ''' <summary>
    ''' Date column for 添加日期. Its insert and update parameters are typed DateTime to match.
    ''' </summary>
    Private Function __BuildControl__control38() As GridViewDataDateColumn
        Dim column As New GridViewDataDateColumn()
        column.Caption = "添加日期"
        column.FieldName = "添加日期"
        column.VisibleIndex = 13
        __BuildControl__control39(column.EditFormSettings)
        __BuildControl__control40(column.PropertiesDateEdit)
        Return column
    End Function

    Private Sub __BuildControl__control43(ByVal __ctrl As GridColumnEditFormSettings)
        __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
    End Sub

    Private Sub __BuildControl__control45(ByVal __ctrl As DateEditCalendarProperties)
        __ctrl.ClearButtonText = "清除"
        __ctrl.TodayButtonText = "今天"
    End Sub

    Private Sub __BuildControl__control44(ByVal __ctrl As DateEditProperties)
        __BuildControl__control45(__ctrl.CalendarProperties)
    End Sub

    Private Function __BuildControl__control42() As GridViewDataDateColumn
        Dim column As New GridViewDataDateColumn()
        column.Caption = "修改日期"
        column.FieldName = "修改日期"
        column.VisibleIndex = 14
        __BuildControl__control43(column.EditFormSettings)
        __BuildControl__control44(column.PropertiesDateEdit)
        Return column
    End Function

    Private Sub __BuildControl__control47(ByVal __ctrl As GridViewCommandColumnButton)
        __ctrl.Visible = True
    End Sub

    Private Sub __BuildControl__control48(ByVal __ctrl As GridViewCommandColumnButton)
        __ctrl.Visible = True
    End Sub

    ''' <summary>
    ''' Holds the edit and clear-filter buttons. VisibleIndex 16 puts it after the delete column
    ''' (15), even though it is added to the collection first.
    ''' </summary>
    Private Function __BuildControl__control46() As GridViewCommandColumn
        Dim column As New GridViewCommandColumn()
        column.Caption = "编辑"
        column.Name = "编辑"
        column.VisibleIndex = 16
        __BuildControl__control47(column.ClearFilterButton)
        __BuildControl__control48(column.EditButton)
        Return column
    End Function

    Private Sub __BuildControl__control51(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/img/png/remove.png"
    End Sub

    Private Sub __BuildControl__control50(ByVal __ctrl As GridViewCommandColumnButton)
        __ctrl.Text = "删除"
        __ctrl.Visible = True
        __BuildControl__control51(__ctrl.Image)
    End Sub

    Private Sub __BuildControl__control52(ByVal __ctrl As GridViewCommandColumnButton)
        __ctrl.Visible = True
    End Sub

    ''' <summary>
    ''' Both command columns enable the clear-filter button, so it shows in the filter row of each.
    ''' Deletion asks for confirmation because of SettingsBehavior.ConfirmDelete.
    ''' </summary>
    Private Function __BuildControl__control49() As GridViewCommandColumn
        Dim column As New GridViewCommandColumn()
        column.Caption = "删除"
        column.VisibleIndex = 15
        __BuildControl__control50(column.DeleteButton)
        __BuildControl__control52(column.ClearFilterButton)
        Return column
    End Function

    ''' <summary>
    ''' Collection order is not display order. The grid lays columns out by VisibleIndex, and hidden
    ''' columns such as ID are skipped.
    ''' </summary>
    Private Sub __BuildControl__control2(ByVal __ctrl As GridViewColumnCollection)
        Dim selectColumn As GridViewCommandColumn = __BuildControl__control3()
        __ctrl.Add(selectColumn)
        Dim idColumn As GridViewDataTextColumn = __BuildControl__control4()
        __ctrl.Add(idColumn)
        Dim authorColumn As GridViewDataComboBoxColumn = __BuildControl__control6()
        __ctrl.Add(authorColumn)
        Dim stageColumn As GridViewDataTextColumn = __BuildControl__control11()
        __ctrl.Add(stageColumn)
        Dim gradeColumn As GridViewDataTextColumn = __BuildControl__control13()
        __ctrl.Add(gradeColumn)
        Dim subjectColumn As GridViewDataTextColumn = __BuildControl__control15()
        __ctrl.Add(subjectColumn)
        Dim editionColumn As GridViewDataTextColumn = __BuildControl__control17()
        __ctrl.Add(editionColumn)
        Dim typeColumn As GridViewDataComboBoxColumn = __BuildControl__control19()
        __ctrl.Add(typeColumn)
        Dim difficultyColumn As GridViewDataComboBoxColumn = __BuildControl__control22()
        __ctrl.Add(difficultyColumn)
        Dim sourceColumn As GridViewDataTextColumn = __BuildControl__control25()
        __ctrl.Add(sourceColumn)
        Dim descriptionColumn As GridViewDataMemoColumn = __BuildControl__control26()
        __ctrl.Add(descriptionColumn)
        Dim knowledgeColumn As GridViewDataMemoColumn = __BuildControl__control27()
        __ctrl.Add(knowledgeColumn)
        Dim questionColumn As GridViewDataDateColumn = __BuildControl__control28()
        __ctrl.Add(questionColumn)
        Dim answerColumn As GridViewDataDateColumn = __BuildControl__control33()
        __ctrl.Add(answerColumn)
        Dim addedColumn As GridViewDataDateColumn = __BuildControl__control38()
        __ctrl.Add(addedColumn)
        Dim modifiedColumn As GridViewDataDateColumn = __BuildControl__control42()
        __ctrl.Add(modifiedColumn)
        Dim editColumn As GridViewCommandColumn = __BuildControl__control46()
        __ctrl.Add(editColumn)
        Dim deleteColumn As GridViewCommandColumn = __BuildControl__control49()
        __ctrl.Add(deleteColumn)
    End Sub

    ''' <summary>
    ''' Filter row, group panel and title panel all on. Rows scroll vertically within a fixed height
    ''' of 500 instead of growing the page.
    ''' </summary>
    Private Sub __BuildControl__control53(ByVal __ctrl As ASPxGridViewSettings)
        __ctrl.ShowGroupPanel = True
        __ctrl.ShowFilterRow = True
        __ctrl.ShowTitlePanel = True
        __ctrl.ShowVerticalScrollBar = True
        __ctrl.VerticalScrollableHeight = 500
    End Sub

    Private Sub __BuildControl__control55(ByVal __ctrl As DevExpress.Web.ASPxPager.FirstButtonProperties)
        __ctrl.Text = "第一页"
    End Sub

    Private Sub __BuildControl__control56(ByVal __ctrl As DevExpress.Web.ASPxPager.SummaryProperties)
        __ctrl.AllPagesText = "页: {0} - {1} ({2} 行)"
        __ctrl.Text = "页 {0} 总 {1} ({2} 行)"
    End Sub

    Private Sub __BuildControl__control57(ByVal __ctrl As DevExpress.Web.ASPxPager.LastButtonProperties)
        __ctrl.Text = "最后一页"
    End Sub

    Private Sub __BuildControl__control58(ByVal __ctrl As DevExpress.Web.ASPxPager.NextButtonProperties)
        __ctrl.Text = "下一页"
    End Sub

    Private Sub __BuildControl__control59(ByVal __ctrl As DevExpress.Web.ASPxPager.PrevButtonProperties)
        __ctrl.Text = "上一页"
    End Sub

    ''' <summary>
    ''' 20 rows per page. With 45 rows, for example, the pager shows 3 pages and the last holds 5
    ''' rows. The summary placeholders are filled in by the pager.
    ''' </summary>
    Private Sub __BuildControl__control54(ByVal __ctrl As ASPxGridViewPagerSettings)
        __ctrl.PageSize = 20
        __BuildControl__control55(__ctrl.FirstPageButton)
        __BuildControl__control56(__ctrl.Summary)
        __BuildControl__control57(__ctrl.LastPageButton)
        __BuildControl__control58(__ctrl.NextPageButton)
        __BuildControl__control59(__ctrl.PrevPageButton)
    End Sub

    ''' <summary>
    ''' The text is rendered as HTML, so &amp;hellip; shows as an ellipsis character.
    ''' </summary>
    Private Sub __BuildControl__control60(ByVal __ctrl As ASPxGridViewLoadingPanelSettings)
        __ctrl.Text = "刷新数据&hellip;"
    End Sub

    Private Sub __BuildControl__control62(ByVal __ctrl As GridViewTitleStyle)
        __ctrl.VerticalAlign = VerticalAlign.Middle
    End Sub

    Private Sub __BuildControl__control61(ByVal __ctrl As GridViewStyles)
        __BuildControl__control62(__ctrl.TitlePanel)
    End Sub

    ''' <summary>
    ''' Chinese captions for the grid's commands, panels and empty state. ConfirmDelete is the
    ''' prompt shown when SettingsBehavior.ConfirmDelete is on.
    ''' </summary>
    Private Sub __BuildControl__control63(ByVal __ctrl As ASPxGridViewTextSettings)
        __ctrl.GroupContinuedOnNextPage = "下一页"
        __ctrl.GroupPanel = "拖动列至此以进行分组。"
        __ctrl.Title = "检索试题库中的试题"
        __ctrl.ConfirmDelete = "要确定删除此试题吗？"
        __ctrl.CommandCancel = "取消"
        __ctrl.CommandClearFilter = "清除条件"
        __ctrl.CommandDelete = "删除"
        __ctrl.CommandEdit = "编辑"
        __ctrl.CommandNew = "插入"
        __ctrl.CommandSelect = "选择"
        __ctrl.CommandUpdate = "更新"
        __ctrl.EmptyDataRow = "无数据"
    End Sub

    ''' <summary>
    ''' A focused row is tracked on the client, and every delete needs user confirmation before the
    ''' DeleteCommand runs.
    ''' </summary>
    Private Sub __BuildControl__control64(ByVal __ctrl As ASPxGridViewBehaviorSettings)
        __ctrl.AllowFocusedRow = True
        __ctrl.ConfirmDelete = True
    End Sub

    ''' <summary>
    ''' Client-side handler text that calls OnGridSelectionChanged with no arguments. A function by
    ''' that name must be defined on the hosting page, or selecting a row raises a script error.
    ''' </summary>
    Private Sub __BuildControl__control65(ByVal __ctrl As GridViewClientSideEvents)
        __ctrl.SelectionChanged = "function(s, e) {" & vbCrLf & vbTab & "OnGridSelectionChanged();" & vbCrLf & "}"
    End Sub

    ''' <summary>
    ''' Builds the grid, stores it in the inherited ASPxGridView1 member, and applies its columns,
    ''' settings, pager, loading panel, styles, texts, behavior and client events.
    ''' </summary>
    Private Function __BuildControlASPxGridView1() As ASPxGridView
        Dim grid As New ASPxGridView()
        Me.ASPxGridView1 = grid
        ' The stylesheet theme is applied before any property is set, so the explicit settings
        ' below take precedence over skin values.
        grid.ApplyStyleSheetSkin(Me.Page)
        grid.ID = "ASPxGridView1"
        grid.Width = New Unit(100.0, UnitType.Percentage)
        grid.AutoGenerateColumns = False
        ' Resolved by ID at data-binding time, so this must match the ID given in
        ' __BuildControlSqlDataSource1.
        grid.DataSourceID = "SqlDataSource1"
        grid.KeyFieldName = "ID"
        ' Client script reaches the grid as the global variable grid, independent of the
        ' server-generated client ID.
        grid.ClientInstanceName = "grid"
        __BuildControl__control2(grid.Columns)
        __BuildControl__control53(grid.Settings)
        __BuildControl__control54(grid.SettingsPager)
        __BuildControl__control60(grid.SettingsLoadingPanel)
        __BuildControl__control61(grid.Styles)
        __BuildControl__control63(grid.SettingsText)
        __BuildControl__control64(grid.SettingsBehavior)
        __BuildControl__control65(grid.ClientSideEvents)
        Return grid
    End Function

    Private Function __BuildControl__control67() As Parameter
        Dim param As New Parameter()
        param.Name = "ID"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Sub __BuildControl__control66(ByVal __ctrl As ParameterCollection)
        Dim idParam As Parameter = __BuildControl__control67()
        __ctrl.Add(idParam)
    End Sub

    Private Function __BuildControl__control69() As Parameter
        Dim param As New Parameter()
        param.Name = "添加者"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control70() As Parameter
        Dim param As New Parameter()
        param.Name = "范围1"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control71() As Parameter
        Dim param As New Parameter()
        param.Name = "范围2"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control72() As Parameter
        Dim param As New Parameter()
        param.Name = "范围3"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control73() As Parameter
        Dim param As New Parameter()
        param.Name = "范围4"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control74() As Parameter
        Dim param As New Parameter()
        param.Name = "题型"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control75() As Parameter
        Dim param As New Parameter()
        param.Name = "难度"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function __BuildControl__control76() As Parameter
        Dim param As New Parameter()
        param.Name = "来源"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control77() As Parameter
        Dim param As New Parameter()
        param.Name = "修改日期"
        param.Type = TypeCode.DateTime
        Return param
    End Function

    Private Function __BuildControl__control78() As Parameter
        Dim param As New Parameter()
        param.Name = "添加日期"
        param.Type = TypeCode.DateTime
        Return param
    End Function

    Private Function __BuildControl__control79() As Parameter
        Dim param As New Parameter()
        param.Name = "描述"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control80() As Parameter
        Dim param As New Parameter()
        param.Name = "知识点"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control81() As Parameter
        Dim param As New Parameter()
        param.Name = "ID"
        param.Type = TypeCode.Int32
        Return param
    End Function

    ''' <summary>
    ''' Twelve data fields plus ID, matching the @ names in UpdateCommand. 难度 is Int32 and both
    ''' dates are DateTime, so editor values are converted to those types before the command runs.
    ''' </summary>
    Private Sub __BuildControl__control68(ByVal __ctrl As ParameterCollection)
        Dim authorParam As Parameter = __BuildControl__control69()
        __ctrl.Add(authorParam)
        Dim range1Param As Parameter = __BuildControl__control70()
        __ctrl.Add(range1Param)
        Dim range2Param As Parameter = __BuildControl__control71()
        __ctrl.Add(range2Param)
        Dim range3Param As Parameter = __BuildControl__control72()
        __ctrl.Add(range3Param)
        Dim range4Param As Parameter = __BuildControl__control73()
        __ctrl.Add(range4Param)
        Dim typeParam As Parameter = __BuildControl__control74()
        __ctrl.Add(typeParam)
        Dim difficultyParam As Parameter = __BuildControl__control75()
        __ctrl.Add(difficultyParam)
        Dim sourceParam As Parameter = __BuildControl__control76()
        __ctrl.Add(sourceParam)
        Dim modifiedParam As Parameter = __BuildControl__control77()
        __ctrl.Add(modifiedParam)
        Dim addedParam As Parameter = __BuildControl__control78()
        __ctrl.Add(addedParam)
        Dim descriptionParam As Parameter = __BuildControl__control79()
        __ctrl.Add(descriptionParam)
        Dim knowledgeParam As Parameter = __BuildControl__control80()
        __ctrl.Add(knowledgeParam)
        Dim idParam As Parameter = __BuildControl__control81()
        __ctrl.Add(idParam)
    End Sub

    Private Function __BuildControl__control83() As Parameter
        Dim param As New Parameter()
        param.Name = "添加者"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control84() As Parameter
        Dim param As New Parameter()
        param.Name = "范围1"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control85() As Parameter
        Dim param As New Parameter()
        param.Name = "范围2"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control86() As Parameter
        Dim param As New Parameter()
        param.Name = "范围3"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control87() As Parameter
        Dim param As New Parameter()
        param.Name = "范围4"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control88() As Parameter
        Dim param As New Parameter()
        param.Name = "题型"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control89() As Parameter
        Dim param As New Parameter()
        param.Name = "难度"
        param.Type = TypeCode.Int32
        Return param
    End Function

    Private Function __BuildControl__control90() As Parameter
        Dim param As New Parameter()
        param.Name = "来源"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control91() As Parameter
        Dim param As New Parameter()
        param.Name = "修改日期"
        param.Type = TypeCode.DateTime
        Return param
    End Function

    Private Function __BuildControl__control92() As Parameter
        Dim param As New Parameter()
        param.Name = "添加日期"
        param.Type = TypeCode.DateTime
        Return param
    End Function

    Private Function __BuildControl__control93() As Parameter
        Dim param As New Parameter()
        param.Name = "描述"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Function __BuildControl__control94() As Parameter
        Dim param As New Parameter()
        param.Name = "知识点"
        param.Type = TypeCode.String
        Return param
    End Function

    Private Sub __BuildControl__control82(ByVal __ctrl As ParameterCollection)
        Dim authorParam As Parameter = __BuildControl__control83()
        __ctrl.Add(authorParam)
        Dim range1Param As Parameter = __BuildControl__control84()
        __ctrl.Add(range1Param)
        Dim range2Param As Parameter = __BuildControl__control85()
        __ctrl.Add(range2Param)
        Dim range3Param As Parameter = __BuildControl__control86()
        __ctrl.Add(range3Param)
        Dim range4Param As Parameter = __BuildControl__control87()
        __ctrl.Add(range4Param)
        Dim typeParam As Parameter = __BuildControl__control88()
        __ctrl.Add(typeParam)
        Dim difficultyParam As Parameter = __BuildControl__control89()
        __ctrl.Add(difficultyParam)
        Dim sourceParam As Parameter = __BuildControl__control90()
        __ctrl.Add(sourceParam)
        Dim modifiedParam As Parameter = __BuildControl__control91()
        __ctrl.Add(modifiedParam)
        Dim addedParam As Parameter = __BuildControl__control92()
        __ctrl.Add(addedParam)
        Dim descriptionParam As Parameter = __BuildControl__control93()
        __ctrl.Add(descriptionParam)
        Dim knowledgeParam As Parameter = __BuildControl__control94()
        __ctrl.Add(knowledgeParam)
    End Sub

    ''' <summary>
    ''' Main data source for the grid. It selects every column of shiti with no WHERE clause, so all
    ''' filtering, grouping and paging happen inside the grid.
    ''' </summary>
    Private Function __BuildControlSqlDataSource1() As SqlDataSource
        Dim source As New SqlDataSource()
        Me.SqlDataSource1 = source
        source.ID = "SqlDataSource1"
        source.SelectCommand = "SELECT [ID], [添加者], [范围1], [范围2], [范围3], [范围4], [题型], [难度], [来源], [修改日期], [添加日期], [描述], [知识点] FROM [shiti]"
        source.DeleteCommand = "DELETE FROM [shiti] WHERE [ID] = @ID"
        source.InsertCommand = "INSERT INTO [shiti] ([添加者], [范围1], [范围2], [范围3], [范围4], [题型], [难度], [来源], [修改日期], [添加日期], [描述], [知识点]) VALUES (@添加者, @范围1, @范围2, @范围3, @范围4, @题型, @难度, @来源, @修改日期, @添加日期, @描述, @知识点)"
        source.UpdateCommand = "UPDATE [shiti] SET [添加者] = @添加者, [范围1] = @范围1, [范围2] = @范围2, [范围3] = @范围3, [范围4] = @范围4, [题型] = @题型, [难度] = @难度, [来源] = @来源, [修改日期] = @修改日期, [添加日期] = @添加日期, [描述] = @描述, [知识点] = @知识点 WHERE [ID] = @ID"
        ' The value is in entryName:tableName form, naming a database entry configured for SQL
        ' cache dependencies and the shiti table it watches.
        source.SqlCacheDependency = "shiti:shiti"
        __BuildControl__control66(source.DeleteParameters)
        __BuildControl__control68(source.UpdateParameters)
        __BuildControl__control82(source.InsertParameters)
        ' Reads the ShiTiConnectionString entry from configuration. The three lookup sources below
        ' use the same entry.
        source.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
        Return source
    End Function

    ''' <summary>
    ''' Distinct 添加者 values for the author column's combo-box list.
    ''' </summary>
    Private Function __BuildControlSqlDataSource_user() As SqlDataSource
        Dim source As New SqlDataSource()
        Me.SqlDataSource_user = source
        source.ID = "SqlDataSource_user"
        source.SelectCommand = "SELECT DISTINCT 添加者 FROM shiti"
        source.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
        Return source
    End Function

    ''' <summary>
    ''' Distinct 题型 values for the question-type combo-box list.
    ''' </summary>
    Private Function __BuildControlSqlDataSource_tixing() As SqlDataSource
        Dim source As New SqlDataSource()
        Me.SqlDataSource_tixing = source
        source.ID = "SqlDataSource_tixing"
        source.SelectCommand = "SELECT DISTINCT 题型 FROM shiti"
        source.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
        Return source
    End Function

    ''' <summary>
    ''' Distinct 难度 values for the difficulty combo-box list.
    ''' </summary>
    Private Function __BuildControlSqlDataSource_nandu() As SqlDataSource
        Dim source As New SqlDataSource()
        Me.SqlDataSource_nandu = source
        source.ID = "SqlDataSource_nandu"
        source.SelectCommand = "SELECT DISTINCT 难度 FROM shiti"
        source.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
        Return source
    End Function

    ''' <summary>
    ''' Child control for the user-info display that the OnShowUserInfo links open.
    ''' </summary>
    Private Function __BuildControlShowUserInfo1() As control_showuserinfo_ascx
        Dim userInfo As New control_showuserinfo_ascx()
        Me.ShowUserInfo1 = userInfo
        ' InitializeAsUserControl must run before the control joins the tree so its own template
        ' builds against this page.
        userInfo.InitializeAsUserControl(Me.Page)
        userInfo.ID = "ShowUserInfo1"
        Return userInfo
    End Function

    ''' <summary>
    ''' Child control for viewing or editing a question or answer, opened by the ShowWordContent
    ''' links.
    ''' </summary>
    Private Function __BuildControlWordContent1() As control_wordcontent_ascx
        Dim wordContent As New control_wordcontent_ascx()
        Me.WordContent1 = wordContent
        wordContent.InitializeAsUserControl(Me.Page)
        wordContent.ID = "WordContent1"
        Return wordContent
    End Function

    ''' <summary>
    ''' Child control for the 生成试卷向导 window, added last so its markup renders after the grid and the
    ''' other dialogs.
    ''' </summary>
    Private Function __BuildControlCreateShiJuan1() As control_createshijuanwindow_ascx
        Dim createWindow As New control_createshijuanwindow_ascx()
        Me.CreateShiJuan1 = createWindow
        createWindow.InitializeAsUserControl(Me.Page)
        createWindow.ID = "CreateShiJuan1"
        Return createWindow
    End Function

    ''' <summary>
    ''' Adds children in render order. Resource literals and line breaks sit between the server
    ''' controls, so reordering these calls moves the markup around them.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As control_lookshitiall_ascx)
        Dim parser As IParserAccessor = __ctrl
        ' Emits a block of static markup taken from the shared string resource by offset and
        ' length, so the resource must already be attached by FrameworkInitialize.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(38671, 2021, False))
        Dim grid As ASPxGridView = __BuildControlASPxGridView1()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim mainSource As SqlDataSource = __BuildControlSqlDataSource1()
        parser.AddParsedSubObject(mainSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim userSource As SqlDataSource = __BuildControlSqlDataSource_user()
        parser.AddParsedSubObject(userSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim typeSource As SqlDataSource = __BuildControlSqlDataSource_tixing()
        parser.AddParsedSubObject(typeSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim difficultySource As SqlDataSource = __BuildControlSqlDataSource_nandu()
        parser.AddParsedSubObject(difficultySource)
        ' A second resource-based block of static markup, placed between the data sources and the
        ' child user controls.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40692, 443, False))
        Dim userInfo As control_showuserinfo_ascx = __BuildControlShowUserInfo1()
        parser.AddParsedSubObject(userInfo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!--查看或编辑试题内容控件-->" & vbCrLf))
        Dim wordContent As control_wordcontent_ascx = __BuildControlWordContent1()
        parser.AddParsedSubObject(wordContent)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!--生成试卷向导-->" & vbCrLf))
        Dim createWindow As control_createshijuanwindow_ascx = __BuildControlCreateShiJuan1()
        parser.AddParsedSubObject(createWindow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    ''' <summary>
    ''' Overrides the framework hook that builds the control's children before the page lifecycle
    ''' goes on.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must come before __BuildControlTree, because the resource-based literals read from this
        ' pointer during the build.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
