' Builds the control tree of a user control that lists stored test questions in a DevExpress grid
' bound to a SQL data source, together with three child user controls. FrameworkInitialize points
' the instance at the shared string resource and then calls the tree builder, which adds static
' markup, the grid, the data source and the child controls in render order. The grid builder
' applies its column, pager, text, behavior, style and client-event settings through small helper
' methods, each taking one settings object. Three columns use item templates whose data-binding
' handlers fill per-row link markup from the row's ID and adder values and the signed-in user's
' name.
Imports Business
Imports System.Globalization
Imports System.Web.Compilation
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxClasses
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxGridView
Imports DevExpress.Web.ASPxPager

Namespace Global.ASP
    Partial Public Class control_lookshitifolder_ascx
        Inherits Control_LookShiTiFolder

        ''' <summary>
        ''' Shared by every instance of this class: it becomes True once the first constructor has
        ''' read the string resource, so later instances reuse the same resource object instead of
        ''' reading it again.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the resource read in the constructor; FrameworkInitialize points each instance at
        ''' it before any resource-based literal is created.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' The virtual path is assigned before the resource is read, and the read happens only on
        ''' the first construction; every later construction skips it and relies on the shared
        ''' field.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/LookShiTiFolder.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Checkbox selection column; ticking rows raises the grid's client SelectionChanged event
        ''' wired in the client-side events helper further down.
        ''' </summary>
        Private Function __BuildControl__control3() As GridViewCommandColumn
            Dim column As GridViewCommandColumn = New GridViewCommandColumn()
            column.Caption = "选择"
            column.ShowSelectCheckbox = True
            column.VisibleIndex = 0
            Return column
        End Function

        Private Sub __BuildControl__control5(ByVal __ctrl As GridColumnEditFormSettings)
            __ctrl.Visible = DefaultBoolean.True
        End Sub

        ''' <summary>
        ''' Key column: hidden but still part of the row data, because KeyFieldName and the question
        ''' and answer templates read the ID value. ReadOnly blocks editing, while the edit-form
        ''' setting keeps it shown in the edit form.
        ''' </summary>
        Private Function __BuildControl__control4() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "ID"
            column.FieldName = "ID"
            column.ReadOnly = True
            column.Visible = False
            column.VisibleIndex = 0
            Me.__BuildControl__control5(column.EditFormSettings)
            Return column
        End Function

        ''' <summary>
        ''' Three static strings and two data-bound slots render alternately as static 0, bound 0,
        ''' static 1, bound 1, static 2, so a row whose adder is abc yields a link calling
        ''' OnShowUserInfo(this,'abc') with abc as its text.
        ''' </summary>
        Private Function __BuildControl__control8() As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                    <a href=""javascript:void(0)"" onclick=""OnShowUserInfo(this,'")
            literal.SetStaticString(1, "')"">" & vbCrLf & "                        ")
            literal.SetStaticString(2, vbCrLf & "                    </a>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf Me.__DataBind__control8
            Return literal
        End Function

        ''' <summary>
        ''' Runs while each grid row binds; Eval reads the adder from that row's data item, and the
        ''' container variable is not used further.
        ''' </summary>
        Public Sub __DataBind__control8(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As GridViewDataItemTemplateContainer = CType(literal.BindingContainer, GridViewDataItemTemplateContainer)
            ' The same adder value is written twice: first as the script argument, then as the
            ' link text, each escaped for where it stands.
            literal.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(Me.Eval("添加者"), CultureInfo.CurrentCulture).Replace("\", "\\").Replace("'", "\'")))
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Me.Eval("添加者"), CultureInfo.CurrentCulture)))
        End Sub

        ''' <summary>
        ''' Template builder: called for each row cell of the adder column to add a fresh bound
        ''' literal as that cell's child.
        ''' </summary>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = Me.__BuildControl__control8()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        ''' <summary>
        ''' The template replaces the plain text cell, while FieldName still ties the column to the
        ''' adder field for sorting and the filter row.
        ''' </summary>
        Private Function __BuildControl__control6() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control7))
            column.Caption = "添加者"
            column.FieldName = "添加者"
            column.VisibleIndex = 1
            Return column
        End Function

        ''' <summary>
        ''' Grouping chain: 范围1 through 范围4 get GroupIndex 0 to 3, so rows nest by stage, then
        ''' grade, subject and edition, each level sorted ascending; changing one GroupIndex or
        ''' SortIndex changes that nesting.
        ''' </summary>
        Private Function __BuildControl__control9() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "学段"
            column.FieldName = "范围1"
            column.GroupIndex = 0
            column.SortIndex = 0
            column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            column.VisibleIndex = 2
            Return column
        End Function

        Private Function __BuildControl__control10() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "年级"
            column.FieldName = "范围2"
            column.GroupIndex = 1
            column.SortIndex = 1
            column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            column.VisibleIndex = 3
            Return column
        End Function

        Private Function __BuildControl__control11() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "科目"
            column.FieldName = "范围3"
            column.GroupIndex = 2
            column.SortIndex = 2
            column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            column.VisibleIndex = 4
            Return column
        End Function

        Private Function __BuildControl__control12() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "版本"
            column.FieldName = "范围4"
            column.GroupIndex = 3
            column.SortIndex = 3
            column.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            column.VisibleIndex = 5
            Return column
        End Function

        Private Function __BuildControl__control13() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "题型"
            column.FieldName = "题型"
            column.VisibleIndex = 6
            Return column
        End Function

        Private Function __BuildControl__control14() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "难度"
            column.FieldName = "难度"
            column.VisibleIndex = 7
            Return column
        End Function

        Private Function __BuildControl__control15() As GridViewDataTextColumn
            Dim column As GridViewDataTextColumn = New GridViewDataTextColumn()
            column.Caption = "来源"
            column.FieldName = "来源"
            column.VisibleIndex = 8
            Return column
        End Function

        ''' <summary>
        ''' Memo columns hold the longer text fields, description and knowledge points, from the
        ''' same query.
        ''' </summary>
        Private Function __BuildControl__control16() As GridViewDataMemoColumn
            Dim column As GridViewDataMemoColumn = New GridViewDataMemoColumn()
            column.Caption = "描述"
            column.FieldName = "描述"
            column.VisibleIndex = 9
            Return column
        End Function

        Private Function __BuildControl__control17() As GridViewDataMemoColumn
            Dim column As GridViewDataMemoColumn = New GridViewDataMemoColumn()
            column.Caption = "知识点"
            column.FieldName = "知识点"
            column.VisibleIndex = 10
            Return column
        End Function

        ''' <summary>
        ''' Question link: the slots yield ShowWordContent(this,'ask','&lt;ID&gt;','&lt;flag&gt;'),
        ''' so row ID 42 added by the signed-in user renders
        ''' ShowWordContent(this,'ask','42','True').
        ''' </summary>
        Private Function __BuildControl__control20() As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                    <a href=""javascript:void(0)"" onclick=""ShowWordContent(this,'ask','")
            literal.SetStaticString(1, "','")
            literal.SetStaticString(2, "')"">" & vbCrLf & "                        查看试题</a>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf Me.__DataBind__control20
            Return literal
        End Function

        ''' <summary>
        ''' The second slot compares the trimmed adder with the signed-in user's name using
        ''' String.Equals, which is ordinal and case-sensitive, then turns the Boolean into the text
        ''' True or False.
        ''' </summary>
        Public Sub __DataBind__control20(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As GridViewDataItemTemplateContainer = CType(literal.BindingContainer, GridViewDataItemTemplateContainer)
            literal.SetDataBoundString(0, Convert.ToString(Me.Eval("ID"), CultureInfo.CurrentCulture))
            ' Example: adder "user1 " and user name user1 give True after trimming, while User1
            ' gives False. A signed-in membership user is required, because UserName is read from
            ' Membership.GetUser's result.
            literal.SetDataBoundString(1, Convert.ToString(String.Equals(Me.Eval("添加者").ToString().Trim(), Membership.GetUser().UserName), CultureInfo.CurrentCulture))
        End Sub

        Private Sub __BuildControl__control19(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = Me.__BuildControl__control20()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        ''' <summary>
        ''' Empty format string; the cell content comes from the template link, not from a formatted
        ''' date.
        ''' </summary>
        Private Sub __BuildControl__control21(ByVal __ctrl As DateEditProperties)
            __ctrl.DisplayFormatString = ""
        End Sub

        ''' <summary>
        ''' No FieldName is set, so this column binds to no data field and its cells come only from
        ''' the template, which reads ID and the adder through Eval.
        ''' </summary>
        Private Function __BuildControl__control18() As GridViewDataDateColumn
            Dim column As GridViewDataDateColumn = New GridViewDataDateColumn()
            column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control19))
            column.Caption = "问题"
            column.VisibleIndex = 11
            Me.__BuildControl__control21(column.PropertiesDateEdit)
            Return column
        End Function

        ''' <summary>
        ''' Same shape as the question link, but passes 'answer' as the second script argument and
        ''' shows a different link text.
        ''' </summary>
        Private Function __BuildControl__control24() As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                    <a href=""javascript:void(0)"" onclick=""ShowWordContent(this,'answer','")
            literal.SetStaticString(1, "','")
            literal.SetStaticString(2, "')"">" & vbCrLf & "                        查看答案</a>" & vbCrLf & "                ")
            AddHandler literal.DataBinding, AddressOf Me.__DataBind__control24
            Return literal
        End Function

        ''' <summary>
        ''' Mirrors the question handler: slot 0 gets the row ID and slot 1 the same True or False
        ''' ownership text.
        ''' </summary>
        Public Sub __DataBind__control24(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As GridViewDataItemTemplateContainer = CType(literal.BindingContainer, GridViewDataItemTemplateContainer)
            literal.SetDataBoundString(0, Convert.ToString(Me.Eval("ID"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(String.Equals(Me.Eval("添加者").ToString().Trim(), Membership.GetUser().UserName), CultureInfo.CurrentCulture))
        End Sub

        Private Sub __BuildControl__control23(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = Me.__BuildControl__control24()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        ''' <summary>
        ''' Empty format string, as in the question column, since the cell shows only the answer
        ''' link.
        ''' </summary>
        Private Sub __BuildControl__control25(ByVal __ctrl As DateEditProperties)
            __ctrl.DisplayFormatString = ""
        End Sub

        Private Function __BuildControl__control22() As GridViewDataDateColumn
            Dim column As GridViewDataDateColumn = New GridViewDataDateColumn()
            column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control23))
            column.Caption = "答案"
            column.VisibleIndex = 12
            Me.__BuildControl__control25(column.PropertiesDateEdit)
            Return column
        End Function

        ''' <summary>
        ''' Localized Clear and Today captions for the drop-down calendar of the added-date editor.
        ''' </summary>
        Private Sub __BuildControl__control28(ByVal __ctrl As DateEditCalendarProperties)
            __ctrl.ClearButtonText = "清除"
            __ctrl.TodayButtonText = "今天"
        End Sub

        Private Sub __BuildControl__control27(ByVal __ctrl As DateEditProperties)
            Me.__BuildControl__control28(__ctrl.CalendarProperties)
        End Sub

        ''' <summary>
        ''' Bound to 添加日期 from the select list; the calendar settings apply wherever this column's
        ''' date editor opens, such as the filter row.
        ''' </summary>
        Private Function __BuildControl__control26() As GridViewDataDateColumn
            Dim column As GridViewDataDateColumn = New GridViewDataDateColumn()
            column.Caption = "添加日期"
            column.FieldName = "添加日期"
            column.VisibleIndex = 13
            Me.__BuildControl__control27(column.PropertiesDateEdit)
            Return column
        End Function

        Private Sub __BuildControl__control31(ByVal __ctrl As DateEditCalendarProperties)
            __ctrl.ClearButtonText = "清除"
            __ctrl.TodayButtonText = "今天"
        End Sub

        Private Sub __BuildControl__control30(ByVal __ctrl As DateEditProperties)
            Me.__BuildControl__control31(__ctrl.CalendarProperties)
        End Sub

        ''' <summary>
        ''' Bound to 修改日期 with the same calendar captions as the added-date column.
        ''' </summary>
        Private Function __BuildControl__control29() As GridViewDataDateColumn
            Dim column As GridViewDataDateColumn = New GridViewDataDateColumn()
            column.Caption = "修改日期"
            column.FieldName = "修改日期"
            column.VisibleIndex = 14
            Me.__BuildControl__control30(column.PropertiesDateEdit)
            Return column
        End Function

        ''' <summary>
        ''' Columns enter the collection in this order, but display order comes from each
        ''' VisibleIndex, 0 to 14; the select and hidden ID columns both use 0, and the hidden one
        ''' takes no space.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal __ctrl As GridViewColumnCollection)
            Dim selectColumn As GridViewCommandColumn = Me.__BuildControl__control3()
            __ctrl.Add(selectColumn)
            Dim idColumn As GridViewDataTextColumn = Me.__BuildControl__control4()
            __ctrl.Add(idColumn)
            Dim adderColumn As GridViewDataTextColumn = Me.__BuildControl__control6()
            __ctrl.Add(adderColumn)
            Dim stageColumn As GridViewDataTextColumn = Me.__BuildControl__control9()
            __ctrl.Add(stageColumn)
            Dim gradeColumn As GridViewDataTextColumn = Me.__BuildControl__control10()
            __ctrl.Add(gradeColumn)
            Dim subjectColumn As GridViewDataTextColumn = Me.__BuildControl__control11()
            __ctrl.Add(subjectColumn)
            Dim editionColumn As GridViewDataTextColumn = Me.__BuildControl__control12()
            __ctrl.Add(editionColumn)
            Dim typeColumn As GridViewDataTextColumn = Me.__BuildControl__control13()
            __ctrl.Add(typeColumn)
            Dim difficultyColumn As GridViewDataTextColumn = Me.__BuildControl__control14()
            __ctrl.Add(difficultyColumn)
            Dim sourceColumn As GridViewDataTextColumn = Me.__BuildControl__control15()
            __ctrl.Add(sourceColumn)
            Dim descriptionColumn As GridViewDataMemoColumn = Me.__BuildControl__control16()
            __ctrl.Add(descriptionColumn)
            Dim knowledgeColumn As GridViewDataMemoColumn = Me.__BuildControl__control17()
            __ctrl.Add(knowledgeColumn)
            Dim questionColumn As GridViewDataDateColumn = Me.__BuildControl__control18()
            __ctrl.Add(questionColumn)
            Dim answerColumn As GridViewDataDateColumn = Me.__BuildControl__control22()
            __ctrl.Add(answerColumn)
            Dim addedDateColumn As GridViewDataDateColumn = Me.__BuildControl__control26()
            __ctrl.Add(addedDateColumn)
            Dim modifiedDateColumn As GridViewDataDateColumn = Me.__BuildControl__control29()
            __ctrl.Add(modifiedDateColumn)
        End Sub

        ''' <summary>
        ''' Filter row, group panel and title panel are shown; rows scroll vertically inside an area
        ''' 500 pixels high.
        ''' </summary>
        Private Sub __BuildControl__control32(ByVal __ctrl As ASPxGridViewSettings)
            __ctrl.ShowFilterRow = True
            __ctrl.ShowGroupPanel = True
            __ctrl.ShowTitlePanel = True
            __ctrl.ShowVerticalScrollBar = True
            __ctrl.VerticalScrollableHeight = 500
        End Sub

        Private Sub __BuildControl__control34(ByVal __ctrl As FirstButtonProperties)
            __ctrl.Text = "第一页"
        End Sub

        ''' <summary>
        ''' The pager fills the placeholders; in Text, {0} and {1} are the current page and the page
        ''' count, and {2} is the row count.
        ''' </summary>
        Private Sub __BuildControl__control35(ByVal __ctrl As SummaryProperties)
            __ctrl.AllPagesText = "页: {0} - {1} ({2} 行)"
            __ctrl.Text = "页 {0} 总 {1} ({2} 行)"
        End Sub

        Private Sub __BuildControl__control36(ByVal __ctrl As LastButtonProperties)
            __ctrl.Text = "最后一页"
        End Sub

        Private Sub __BuildControl__control37(ByVal __ctrl As NextButtonProperties)
            __ctrl.Text = "下一页"
        End Sub

        Private Sub __BuildControl__control38(ByVal __ctrl As PrevButtonProperties)
            __ctrl.Text = "上一页"
        End Sub

        ''' <summary>
        ''' Twenty rows per page; with grouping on, a group cut by a page break is marked with the
        ''' GroupContinuedOnNextPage text set below.
        ''' </summary>
        Private Sub __BuildControl__control33(ByVal __ctrl As ASPxGridViewPagerSettings)
            __ctrl.PageSize = 20
            Me.__BuildControl__control34(__ctrl.FirstPageButton)
            Me.__BuildControl__control35(__ctrl.Summary)
            Me.__BuildControl__control36(__ctrl.LastPageButton)
            Me.__BuildControl__control37(__ctrl.NextPageButton)
            Me.__BuildControl__control38(__ctrl.PrevPageButton)
        End Sub

        ''' <summary>
        ''' &amp;hellip; is an HTML entity and renders as an ellipsis in the loading panel.
        ''' </summary>
        Private Sub __BuildControl__control39(ByVal __ctrl As ASPxGridViewLoadingPanelSettings)
            __ctrl.Text = "重新加载数据&hellip;"
        End Sub

        Private Sub __BuildControl__control41(ByVal __ctrl As GridViewTitleStyle)
            __ctrl.VerticalAlign = VerticalAlign.Middle
        End Sub

        Private Sub __BuildControl__control40(ByVal __ctrl As GridViewStyles)
            Me.__BuildControl__control41(__ctrl.TitlePanel)
        End Sub

        ''' <summary>
        ''' The title shows because ShowTitlePanel is on above; the delete confirmation text is used
        ''' because behavior ConfirmDelete is on below.
        ''' </summary>
        Private Sub __BuildControl__control42(ByVal __ctrl As ASPxGridViewTextSettings)
            __ctrl.ConfirmDelete = "要确定删除此试题吗？"
            __ctrl.GroupContinuedOnNextPage = "下一页"
            __ctrl.GroupPanel = "拖动列至此以进行分组。"
            __ctrl.Title = "收藏夹中收藏的试题"
        End Sub

        ''' <summary>
        ''' A focused row lets client script track one current row alongside the checkbox selection.
        ''' </summary>
        Private Sub __BuildControl__control43(ByVal __ctrl As ASPxGridViewBehaviorSettings)
            __ctrl.AllowFocusedRow = True
            __ctrl.ConfirmDelete = True
        End Sub

        ''' <summary>
        ''' The client handler body calls OnGridSelectionChanged, a page-level script function that
        ''' has to exist on the rendered page.
        ''' </summary>
        Private Sub __BuildControl__control44(ByVal __ctrl As GridViewClientSideEvents)
            __ctrl.SelectionChanged = "function(s, e) {" & vbCrLf & vbTab & "    OnGridSelectionChanged();" & vbCrLf & "    }"
        End Sub

        ''' <summary>
        ''' The field is assigned before configuration so other members can reach the grid through
        ''' it. ApplyStyleSheetSkin runs first, so the explicit settings that follow override the
        ''' theme skin. ClientInstanceName grid is the name client script uses.
        ''' </summary>
        Private Function __BuildControlASPxGridView1() As ASPxGridView
            Dim grid As ASPxGridView = New ASPxGridView()
            ASPxGridView1 = grid
            grid.ApplyStyleSheetSkin(Me.Page)
            grid.ID = "ASPxGridView1"
            ' Columns are not generated from the query; only the columns built by the column
            ' helper appear.
            grid.AutoGenerateColumns = False
            grid.ClientInstanceName = "grid"
            ' Must equal the ID given to the data source below; the link is resolved by ID at
            ' binding time, so the data source can come later in the tree.
            grid.DataSourceID = "SqlDataSource1"
            ' Selection and focus are tracked by each row's ID value, so ID has to stay in the
            ' select list.
            grid.KeyFieldName = "ID"
            grid.Width = New Unit(100.0R, UnitType.Percentage)
            grid.SettingsText.EmptyDataRow = "无数据"
            Me.__BuildControl__control2(grid.Columns)
            Me.__BuildControl__control32(grid.Settings)
            Me.__BuildControl__control33(grid.SettingsPager)
            Me.__BuildControl__control39(grid.SettingsLoadingPanel)
            Me.__BuildControl__control40(grid.Styles)
            Me.__BuildControl__control42(grid.SettingsText)
            Me.__BuildControl__control43(grid.SettingsBehavior)
            Me.__BuildControl__control44(grid.ClientSideEvents)
            Return grid
        End Function

        ''' <summary>
        ''' The select list has no WHERE clause, so every row of shiti is loaded. Each bound
        ''' column's FieldName must appear in this list for the column to receive values.
        ''' </summary>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim dataSource As SqlDataSource = New SqlDataSource()
            SqlDataSource1 = dataSource
            dataSource.ID = "SqlDataSource1"
            dataSource.SelectCommand = "SELECT [ID], [添加者], [范围1], [范围2], [范围3], [范围4], [题型], [难度], [来源], [修改日期], [添加日期], [描述], [知识点] FROM [shiti]"
            ' The connection string is looked up by name in configuration each time the control
            ' tree is built.
            dataSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
            Return dataSource
        End Function

        ''' <summary>
        ''' Each child user control is attached to the page with InitializeAsUserControl and stored
        ''' in its field, so other members can work with it, before its ID is set.
        ''' </summary>
        Private Function __BuildControlShowUserInfo1() As control_showuserinfo_ascx
            Dim userInfo As control_showuserinfo_ascx = New control_showuserinfo_ascx()
            ShowUserInfo1 = userInfo
            userInfo.InitializeAsUserControl(Me.Page)
            userInfo.ID = "ShowUserInfo1"
            Return userInfo
        End Function

        Private Function __BuildControlWordContent1() As control_wordcontent_ascx
            Dim wordContent As control_wordcontent_ascx = New control_wordcontent_ascx()
            WordContent1 = wordContent
            wordContent.InitializeAsUserControl(Me.Page)
            wordContent.ID = "WordContent1"
            Return wordContent
        End Function

        Private Function __BuildControlCreateShiJuan1() As control_createshijuanwindow_ascx
            Dim createShiJuan As control_createshijuanwindow_ascx = New control_createshijuanwindow_ascx()
            CreateShiJuan1 = createShiJuan
            createShiJuan.InitializeAsUserControl(Me.Page)
            createShiJuan.ID = "CreateShiJuan1"
            Return createShiJuan
        End Function

        ''' <summary>
        ''' Children are added in render order: resource-based markup, the grid, a closing div, the
        ''' data source, more resource-based markup, then the user-info, word-content and
        ''' paper-wizard controls. The resource-based literals read their text from the string
        ''' resource set in FrameworkInitialize.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_lookshitifolder_ascx)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41135, 2374, False))
            Dim grid As ASPxGridView = Me.__BuildControlASPxGridView1()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf))
            Dim dataSource As SqlDataSource = Me.__BuildControlSqlDataSource1()
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43509, 403, False))
            Dim userInfo As control_showuserinfo_ascx = Me.__BuildControlShowUserInfo1()
            parser.AddParsedSubObject(userInfo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<br />" & vbCrLf & vbCrLf & "<!--查看或编辑试题内容控件-->" & vbCrLf))
            Dim wordContent As control_wordcontent_ascx = Me.__BuildControlWordContent1()
            parser.AddParsedSubObject(wordContent)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!--生成试卷向导-->" & vbCrLf))
            Dim createShiJuan As control_createshijuanwindow_ascx = Me.__BuildControlCreateShiJuan1()
            parser.AddParsedSubObject(createShiJuan)
        End Sub

        ''' <summary>
        ''' Order matters: the base runs first, and the resource pointer must be set before the tree
        ''' builder creates the resource-based literals; the tree is built once per instance.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
