Imports Business
Imports System.Globalization
Imports System.Web.Compilation
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxClasses
Imports DevExpress.Web.ASPxGridView

Namespace Global.ASP
    ''' <summary>
    ''' Page class for LookUpLoadFiles_My.ascx that builds the markup's control tree in code on top
    ''' of the code-behind class: the member's files grid (inline edit of category and description,
    ''' delete), its two data sources and the user card.
    ''' </summary>
    Public Class control_lookuploadfiles_my_ascx
        Inherits Control_LookUpLoadFiles_My

        Public Sub New()
            ' Set before the control tree is built, so that "~/" URLs and relative paths inside
            ' this control resolve against its own location, not the hosting page.
            Me.AppRelativeVirtualPath = "~/Control/LookUpLoadFiles_My.ascx"
        End Sub

        ''' <summary>
        ''' Hidden key column kept at VisibleIndex 0 so the row ID stays in the grid's column set,
        ''' while users never see or edit it.
        ''' </summary>
        Private Function __BuildControl__control2() As GridViewDataTextColumn
            Dim column As New GridViewDataTextColumn()
            column.Caption = "ID"
            column.FieldName = "ID"
            column.ReadOnly = True
            column.Visible = False
            column.VisibleIndex = 0
            ' Keeps the column out of the edit UI, so editing a row never exposes the key.
            column.EditFormSettings.Visible = DefaultBoolean.False
            Return column
        End Function

        Private Function __BuildControl__control4() As DataBoundLiteralControl
            ' The 3 static and 2 bound strings render interleaved as static0, bound0, static1,
            ' bound1, static2; for uploader NAME this gives <a href="javascript:void(0)"
            ' onclick="OnShowUserInfo(this,'NAME')">NAME</a>.
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                <a href=""javascript:void(0)"" onclick=""OnShowUserInfo(this,'")
            literal.SetStaticString(1, "')"">")
            literal.SetStaticString(2, "</a>" & vbCrLf & "            ")
            ' Binding runs once per grid row, because the template instantiates a fresh literal
            ' for each row's cell.
            AddHandler literal.DataBinding, AddressOf Me.__DataBind__control4
            Return literal
        End Function

        Public Sub __DataBind__control4(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' Me.Eval reads from the data item currently on the binding stack, which is the row
            ' whose template cell is being bound; a null value becomes an empty string.
            Dim uploader As String = Convert.ToString(Me.Eval("上传者"), CultureInfo.CurrentCulture)
            ' The first copy sits in a quoted script argument, the second is the link text.
            literal.SetDataBoundString(0, HttpUtility.HtmlEncode(uploader.Replace("\", "\\").Replace("'", "\'")))
            ' Only HTML-encoded here, since the link text is markup content and needs no script
            ' escaping.
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(uploader))
        End Sub

        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Everything the template renders is this one literal, so the uploader cell holds
            ' nothing but the clickable name.
            parser.AddParsedSubObject(Me.__BuildControl__control4())
        End Sub

        Private Function __BuildControl__control5() As GridViewDataHyperLinkColumn
            Dim column As New GridViewDataHyperLinkColumn()
            ' The template takes over rendering of the data cell, so the plain hyperlink settings
            ' of this column do not drive the cell; __BuildControl__control3 fills each row's
            ' container.
            column.DataItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            column.Caption = "上传者"
            column.FieldName = "上传者"
            column.ReadOnly = True
            column.VisibleIndex = 0
            column.EditFormSettings.Visible = DefaultBoolean.False
            Return column
        End Function

        Private Function __BuildControl__control6() As GridViewDataComboBoxColumn
            Dim column As New GridViewDataComboBoxColumn()
            column.Caption = "类别"
            column.FieldName = "类别"
            column.VisibleIndex = 1
            ' The explicit widths (15, 20, 40, 10, 5, 5 and 5 percent) add up to 100 percent of
            ' the grid; the uploader column gets no explicit width.
            column.Width = New Unit(15.0, UnitType.Percentage)
            ' The lookup resolves by ID, so SqlDataSource2 must stay in the same naming container;
            ' it is added beside the grid in __BuildControlTree.
            column.PropertiesComboBox.DataSourceID = "SqlDataSource2"
            column.PropertiesComboBox.TextField = "类别"
            ' Text and value are the same field, so the value stored in 类别 is exactly the category
            ' text shown.
            column.PropertiesComboBox.ValueField = "类别"
            Return column
        End Function

        Private Function __BuildControl__control7() As GridViewDataHyperLinkColumn
            Dim column As New GridViewDataHyperLinkColumn()
            column.Caption = "文件名"
            ' The field is ID rather than 文件名 so the link target carries the key; e.g. ID 42
            ' yields ~/user/downloadfiles.aspx?id=42, while TextField shows the file name.
            column.FieldName = "ID"
            column.ReadOnly = True
            column.VisibleIndex = 2
            column.Width = New Unit(20.0, UnitType.Percentage)
            column.CellStyle.HorizontalAlign = HorizontalAlign.Left
            column.EditFormSettings.Visible = DefaultBoolean.False
            column.PropertiesHyperLinkEdit.NavigateUrlFormatString = "~/user/downloadfiles.aspx?id={0}"
            column.PropertiesHyperLinkEdit.Target = "_blank"
            column.PropertiesHyperLinkEdit.TextField = "文件名"
            column.PropertiesHyperLinkEdit.Style.HorizontalAlign = HorizontalAlign.Left
            Return column
        End Function

        Private Function __BuildControl__control8() As GridViewDataMemoColumn
            Dim column As New GridViewDataMemoColumn()
            column.Caption = "描述"
            column.FieldName = "描述"
            column.VisibleIndex = 3
            column.Width = New Unit(40.0, UnitType.Percentage)
            ' Shown in place of an empty cell when 描述 is null.
            column.PropertiesMemoEdit.NullDisplayText = "无描述信息！"
            Return column
        End Function

        Private Function __BuildControl__control9() As GridViewDataDateColumn
            Dim column As New GridViewDataDateColumn()
            column.Caption = "上传日期"
            column.FieldName = "上传日期"
            column.ReadOnly = True
            column.VisibleIndex = 4
            column.Width = New Unit(10.0, UnitType.Percentage)
            column.EditFormSettings.Visible = DefaultBoolean.False
            Return column
        End Function

        Private Function __BuildControl__control10() As GridViewDataTextColumn
            Dim column As New GridViewDataTextColumn()
            column.Caption = "下载次数"
            column.FieldName = "下载次数"
            column.ReadOnly = True
            column.VisibleIndex = 5
            column.Width = New Unit(5.0, UnitType.Percentage)
            column.CellStyle.HorizontalAlign = HorizontalAlign.Center
            column.EditFormSettings.Visible = DefaultBoolean.False
            Return column
        End Function

        Private Function __BuildControl__control11() As GridViewCommandColumn
            Dim column As New GridViewCommandColumn()
            column.Caption = "编辑"
            column.VisibleIndex = 6
            column.Width = New Unit(5.0, UnitType.Percentage)
            ' Together with the inline mode, only 类别 (combo) and 描述 (memo) lack ReadOnly, so they
            ' are the only fields a user edits in the row.
            column.EditButton.Visible = True
            Return column
        End Function

        Private Function __BuildControl__control12() As GridViewCommandColumn
            Dim column As New GridViewCommandColumn()
            column.Caption = "删除"
            column.VisibleIndex = 7
            column.Width = New Unit(5.0, UnitType.Percentage)
            column.DeleteButton.Visible = True
            ' The clear-filter button lives in this column because the grid shows a filter row.
            column.ClearFilterButton.Visible = True
            Return column
        End Function

        Private Sub __BuildControl__control1(ByVal __ctrl As GridViewColumnCollection)
            ' Columns are added in display order; each VisibleIndex matches its position, with the
            ' hidden ID column not counted.
            __ctrl.Add(Me.__BuildControl__control2())
            __ctrl.Add(Me.__BuildControl__control5())
            __ctrl.Add(Me.__BuildControl__control6())
            __ctrl.Add(Me.__BuildControl__control7())
            __ctrl.Add(Me.__BuildControl__control8())
            __ctrl.Add(Me.__BuildControl__control9())
            __ctrl.Add(Me.__BuildControl__control10())
            __ctrl.Add(Me.__BuildControl__control11())
            __ctrl.Add(Me.__BuildControl__control12())
        End Sub

        Private Sub __BuildControl__control13(ByVal __ctrl As ASPxGridViewTextSettings)
            __ctrl.CommandCancel = "取消"
            __ctrl.CommandDelete = "删除"
            ' Shown only because SettingsBehavior.ConfirmDelete is enabled on the grid.
            __ctrl.ConfirmDelete = "确认要删除此资源吗？"
            __ctrl.CommandEdit = "编辑"
            __ctrl.CommandNew = "添加"
            __ctrl.CommandUpdate = "更新"
            __ctrl.EmptyDataRow = "无数据"
            __ctrl.CommandClearFilter = "清空条件"
        End Sub

        Private Function __BuildControlASPxGridView1() As ASPxGridView
            Dim grid As New ASPxGridView()
            ' Assigned to the field first, so the code-behind can reach the grid through
            ' ASPxGridView1 by the time its events run.
            Me.ASPxGridView1 = grid
            ' Applied before the properties below, so the explicit settings override anything the
            ' skin sets.
            grid.ApplyStyleSheetSkin(Me.Page)
            grid.ID = "ASPxGridView1"
            grid.AutoGenerateColumns = False
            grid.DataSourceID = "SqlDataSource1"
            ' The key field is what supplies @ID to the delete and update commands, even though
            ' the ID column is hidden.
            grid.KeyFieldName = "ID"
            grid.Width = New Unit(85.0, UnitType.Percentage)
            Me.__BuildControl__control1(grid.Columns)
            Me.__BuildControl__control13(grid.SettingsText)
            grid.SettingsBehavior.ConfirmDelete = True
            ' {0} is the current page, {1} the page count and {2} the total item count.
            grid.SettingsPager.Summary.Text = "页 {0} 总 {1} ({2} 项)"
            grid.SettingsEditing.Mode = GridViewEditingMode.Inline
            grid.Settings.ShowFilterRow = True
            Return grid
        End Function

        ''' <summary>
        ''' Parameters get no default value; their values come from the bound row when the grid
        ''' issues an update, insert or delete.
        ''' </summary>
        Private Shared Function BuildParameter(ByVal name As String, ByVal type As TypeCode) As Parameter
            Dim param As New Parameter()
            param.Name = name
            param.Type = type
            Return param
        End Function

        ' The six file fields in the order of the insert and update column lists.
        Private Shared Sub BuildFileParameters(ByVal parameters As ParameterCollection)
            parameters.Add(BuildParameter("类别", TypeCode.String))
            parameters.Add(BuildParameter("文件名", TypeCode.String))
            parameters.Add(BuildParameter("描述", TypeCode.String))
            parameters.Add(BuildParameter("上传日期", TypeCode.DateTime))
            parameters.Add(BuildParameter("下载次数", TypeCode.Int32))
            parameters.Add(BuildParameter("上传者", TypeCode.String))
        End Sub

        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim dataSource As New SqlDataSource()
            Me.SqlDataSource1 = dataSource
            dataSource.ID = "SqlDataSource1"
            dataSource.DeleteCommand = "DELETE FROM [file] WHERE [ID] = @ID"
            dataSource.InsertCommand = "INSERT INTO [file] ([类别], [文件名], [描述], [上传日期], [下载次数], [上传者]) VALUES (@类别, @文件名, @描述, @上传日期, @下载次数, @上传者)"
            ' Newest uploads come first, and ID is selected so the grid's key field and the
            ' file-name link both have it.
            dataSource.SelectCommand = "SELECT [类别], [文件名], [描述], [上传日期], [下载次数], [ID], [上传者] FROM [file] ORDER BY [上传日期] DESC"
            dataSource.UpdateCommand = "UPDATE [file] SET [类别] = @类别, [文件名] = @文件名, [描述] = @描述, [上传日期] = @上传日期, [下载次数] = @下载次数, [上传者] = @上传者 WHERE [ID] = @ID"
            dataSource.SqlCacheDependency = "shiti:file"
            ' Delete needs only the key, matched by name to @ID.
            dataSource.DeleteParameters.Add(BuildParameter("ID", TypeCode.Int32))
            BuildFileParameters(dataSource.UpdateParameters)
            ' ID is appended after the six file fields, so the update list matches the column
            ' order with the WHERE key last.
            dataSource.UpdateParameters.Add(BuildParameter("ID", TypeCode.Int32))
            ' Insert uses just the six file fields; ID is not part of the insert column list.
            BuildFileParameters(dataSource.InsertParameters)
            ' The connection string is read from configuration when the tree is built, under the
            ' name ShiTiConnectionString; the lookup source uses the same entry.
            dataSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
            Return dataSource
        End Function

        Private Function __BuildControlSqlDataSource2() As SqlDataSource
            Dim dataSource As New SqlDataSource()
            Me.SqlDataSource2 = dataSource
            dataSource.ID = "SqlDataSource2"
            ' Supplies the category list for the combo column and needs no edit commands or
            ' parameters.
            dataSource.SelectCommand = "SELECT [类别] FROM [filegroup]"
            dataSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
            Return dataSource
        End Function

        Private Function __BuildControlShowUserInfo1() As control_showuserinfo_ascx
            Dim userInfo As New control_showuserinfo_ascx()
            Me.ShowUserInfo1 = userInfo
            ' Runs the child control's own initialisation against this page, because it is created
            ' with New and not loaded from its markup path; this happens before its ID is set.
            userInfo.InitializeAsUserControl(Me.Page)
            userInfo.ID = "ShowUserInfo1"
            Return userInfo
        End Function

        Private Sub __BuildControlTree(ByVal __ctrl As control_lookuploadfiles_my_ascx)
            Dim parser As IParserAccessor = __ctrl
            ' Child order is render order: the grid first, then the two data sources, which render
            ' nothing visible, and the user card last.
            parser.AddParsedSubObject(Me.__BuildControlASPxGridView1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControlSqlDataSource1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControlSqlDataSource2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;" & vbCrLf))
            ' The card is the target of the OnShowUserInfo links rendered in the uploader column.
            parser.AddParsedSubObject(Me.__BuildControlShowUserInfo1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            ' The base setup runs first, then the tree is built, so every child control exists
            ' before Init and the code-behind events fire.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
