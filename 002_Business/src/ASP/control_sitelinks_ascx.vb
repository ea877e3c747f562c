' Builds the site-links user control: a heading with an edit link, a Repeater that lists each link
' as a bullet, a draggable DevExpress popup with a grid for adding, editing and deleting links,
' and two SqlDataSource controls. FrameworkInitialize calls __BuildControlTree, which adds each
' piece in markup order and assigns the class fields (Panel_EditLink, Repeater1, ASPxGridView1,
' ASPxPopupControl1 and the sources) as it creates them. The repeater reads through
' SqlDataSource1, which selects only the two displayed columns. The grid reads and writes through
' SqlDataSource2, which also carries the ID key and the insert, update and delete commands.
' Consumers find both sources only by ID string, and the edit link finds the popup only by its
' client name.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    Partial Public Class control_sitelinks_ascx
        Inherits Control_SiteLinks

        ''' <summary>
        ''' Shared by every instance of the control. The first constructor that finds the flag unset
        ''' reads the string resource and stores it here, and later instances reuse that stored
        ''' copy.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Control/SiteLinks.ascx"
            ' FrameworkInitialize later points each instance at the shared __stringResource, so it
            ' has to be filled here before any tree is built.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Only called from __BuildControlPanel_EditLink, which places the image inside the edit
        ''' anchor.
        ''' </summary>
        Private Function __BuildControlImage1() As Image
            Dim ctrl As New Image()
            Image1 = ctrl
            ' The skin is applied before ID and ImageUrl are set, so those explicit values win
            ' over anything the skin sets.
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Image1"
            ctrl.ImageUrl = "~/img/edit.gif"
            Return ctrl
        End Function

        ''' <summary>
        ''' Heading edit link, right-aligned in a 20 pixel strip. Its content is three parsed
        ''' children: a literal that opens the anchor, the image, and a literal that closes the
        ''' anchor.
        ''' </summary>
        Private Function __BuildControlPanel_EditLink() As Panel
            Dim ctrl As New Panel()
            Panel_EditLink = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Panel_EditLink"
            ctrl.Height = New Unit(20.0R, UnitType.Pixel)
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.Direction = ContentDirection.RightToLeft
            ctrl.HorizontalAlign = HorizontalAlign.Right
            Dim parser As IParserAccessor = ctrl
            ' SiteLinkWindow is the popup's ClientInstanceName. Renaming either one alone leaves the
            ' edit link calling an undefined object.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               <a href=""javascript:void(0)"" onclick=""SiteLinkWindow.ShowAtElement(this)""> 编辑"))
            ' Added between the two literals, so the image renders inside the anchor and clicking
            ' it also opens the popup.
            Dim editImage As Image = __BuildControlImage1()
            parser.AddParsedSubObject(editImage)
            parser.AddParsedSubObject(New LiteralControl("</a>" & vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template. It opens the list that the footer in __BuildControl__control5 closes,
        ''' so both must change together.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              <ul id=""rightbar"" style=""width:100%"">" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' Three static strings interleave with two bound strings: static 0, URL, static 1, text,
        ''' static 2. A row with 链结 "x?a=1&amp;b=2" and 显示文本 "Home" renders &lt;li&gt;&lt;a
        ''' target="_blank" href="x?a=1&amp;amp;b=2"&gt;Home&lt;/a&gt;&lt;/li&gt;.
        ''' </summary>
        Private Function __BuildControl__control4() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "            <li><a target=""_blank"" href=""")
            ctrl.SetStaticString(1, """>")
            ctrl.SetStaticString(2, "</a></li>" & vbCrLf & "        ")
            ' The bound slots stay empty until this handler runs, which happens when the repeater
            ' data-binds each item.
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control4
            Return ctrl
        End Function

        ''' <summary>
        ''' Me.Eval reads the named field of the row currently being bound. Convert.ToString turns a
        ''' null value into an empty string, so a missing URL gives an empty href rather than an
        ''' error.
        ''' </summary>
        Public Sub __DataBind__control4(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The URL sits inside a quoted href attribute, so it gets attribute encoding. The text
            ' is element content, so it gets HTML encoding. Both field names must match the
            ' columns selected by SqlDataSource1.
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlAttributeEncode(Convert.ToString(Me.Eval("链结"), Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(Convert.ToString(Me.Eval("显示文本"), Globalization.CultureInfo.CurrentCulture)))
        End Sub

        ''' <summary>
        ''' Item template. A new literal is built on each call, so each RepeaterItem gets its own
        ''' control to bind.
        ''' </summary>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control4()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        ''' <summary>
        ''' Footer template. It closes the list opened by the header.
        ''' </summary>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </ul>" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' Each CompiledTemplateBuilder wraps one build method, and the repeater calls it once per
        ''' header, item or footer it creates.
        ''' </summary>
        Private Function __BuildControlRepeater1() As Repeater
            Dim ctrl As New Repeater()
            Repeater1 = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
            ctrl.ID = "Repeater1"
            ' The repeater finds its source by ID string, so this must equal SqlDataSource1's ID. It
            ' binds to the read-only list source, not the grid's editable one.
            ctrl.DataSourceID = "SqlDataSource1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Toolbar above the grid inside the popup. It is written by a render delegate, not by
        ''' child controls, because it needs the grid's ClientID, which is only final once the grid
        ''' sits in its containers.
        ''' </summary>
        Private Function __BuildControl__control7() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; text-align: right; line-height:30px; vertical-align: middle;")
            ' The div has no children, so the delegate's output is the only thing rendered between
            ' its tags.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control7))
            Return ctrl
        End Function

        Private Sub __Render__control7(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "         <a href=""javascript:aspxGVAddNewRow('")
            ' ClientID includes the prefixes of the naming containers above the grid, such as this
            ' user control. A hard-coded "ASPxGridView1" would not match the rendered element.
            __w.Write(ASPxGridView1.ClientID)
            __w.Write("')""><img src=""./img/png/16/add.png"" border=""0"" />&nbsp;添加</a>" & vbCrLf & "        ")
        End Sub

        ''' <summary>
        ''' Captions for the grid's command buttons, the delete confirmation and the row shown when
        ''' SqlDataSource2 returns nothing.
        ''' </summary>
        Private Sub __BuildControl__control8(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewTextSettings)
            __ctrl.CommandCancel = "取消"
            __ctrl.CommandDelete = "删除"
            __ctrl.CommandEdit = "编辑"
            __ctrl.CommandNew = "添加"
            __ctrl.CommandUpdate = "更新"
            __ctrl.ConfirmDelete = "确定要删除此链结吗？"
            __ctrl.EmptyDataRow = "无链结"
        End Sub

        Private Sub __BuildControl__control9(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewSettings)
            __ctrl.GridLines = GridLines.Horizontal
        End Sub

        ''' <summary>
        ''' {0} is the current page, {1} the page count and {2} the row count. Page 2 of 3 with 25
        ''' rows reads "页 2 总 3 (25 项)".
        ''' </summary>
        Private Sub __BuildControl__control11(ByVal __ctrl As DevExpress.Web.ASPxPager.SummaryProperties)
            __ctrl.Text = "页 {0} 总 {1} ({2} 项)"
        End Sub

        Private Sub __BuildControl__control10(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewPagerSettings)
            __BuildControl__control11(__ctrl.Summary)
        End Sub

        Private Sub __BuildControl__control14(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridColumnEditFormSettings)
            ' ID is read-only and also hidden in the edit form. Its value comes from the database,
            ' and the grid tracks it through the grid's KeyFieldName.
            __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
        End Sub

        ''' <summary>
        ''' Key column. It is bound so the ID field stays in the grid's data, but it is hidden both
        ''' in the table and in the edit form.
        ''' </summary>
        Private Function __BuildControl__control13() As DevExpress.Web.ASPxGridView.GridViewDataTextColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewDataTextColumn()
            column.Caption = "ID"
            column.FieldName = "ID"
            column.ReadOnly = True
            column.Visible = False
            column.VisibleIndex = 0
            __BuildControl__control14(column.EditFormSettings)
            Return column
        End Function

        Private Sub __BuildControl__control17(ByVal __ctrl As DevExpress.Web.ASPxEditors.EditStyleBase)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Centers the text inside the 显示文本 editor. __BuildControl__control19 does the same for 链结
        ''' through its own copy of the style helper.
        ''' </summary>
        Private Sub __BuildControl__control16(ByVal __ctrl As DevExpress.Web.ASPxEditors.TextBoxProperties)
            __BuildControl__control17(__ctrl.Style)
        End Sub

        Private Function __BuildControl__control15() As DevExpress.Web.ASPxGridView.GridViewDataTextColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewDataTextColumn()
            column.Caption = "显示文本"
            column.FieldName = "显示文本"
            column.VisibleIndex = 0
            __BuildControl__control16(column.PropertiesTextEdit)
            Return column
        End Function

        Private Sub __BuildControl__control20(ByVal __ctrl As DevExpress.Web.ASPxEditors.EditStyleBase)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Sub __BuildControl__control19(ByVal __ctrl As DevExpress.Web.ASPxEditors.TextBoxProperties)
            __BuildControl__control20(__ctrl.Style)
        End Sub

        ''' <summary>
        ''' VisibleIndex 1 places the link column after the text column and before the command
        ''' column at index 2.
        ''' </summary>
        Private Function __BuildControl__control18() As DevExpress.Web.ASPxGridView.GridViewDataTextColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewDataTextColumn()
            column.Caption = "链结"
            column.FieldName = "链结"
            column.VisibleIndex = 1
            __BuildControl__control19(column.PropertiesTextEdit)
            Return column
        End Function

        ''' <summary>
        ''' Only the Delete and Edit buttons are switched on here. New rows are started from the
        ''' toolbar link in __Render__control7.
        ''' </summary>
        Private Sub __BuildControl__control22(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Visible = True
        End Sub

        Private Sub __BuildControl__control23(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Visible = True
        End Sub

        Private Sub __BuildControl__control24(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewHeaderStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Command column with the row buttons. Its header is centered to match the centered
        ''' editors.
        ''' </summary>
        Private Function __BuildControl__control21() As DevExpress.Web.ASPxGridView.GridViewCommandColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewCommandColumn()
            column.Caption = "操作"
            column.VisibleIndex = 2
            __BuildControl__control22(column.DeleteButton)
            __BuildControl__control23(column.EditButton)
            __BuildControl__control24(column.HeaderStyle)
            Return column
        End Function

        ''' <summary>
        ''' The columns are added in this order, so the collection holds the ID, text, link and
        ''' command columns at indexes 0 to 3.
        ''' </summary>
        Private Sub __BuildControl__control12(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewColumnCollection)
            Dim idColumn As DevExpress.Web.ASPxGridView.GridViewDataTextColumn = __BuildControl__control13()
            __ctrl.Add(idColumn)
            Dim textColumn As DevExpress.Web.ASPxGridView.GridViewDataTextColumn = __BuildControl__control15()
            __ctrl.Add(textColumn)
            Dim linkColumn As DevExpress.Web.ASPxGridView.GridViewDataTextColumn = __BuildControl__control18()
            __ctrl.Add(linkColumn)
            Dim commandColumn As DevExpress.Web.ASPxGridView.GridViewCommandColumn = __BuildControl__control21()
            __ctrl.Add(commandColumn)
        End Sub

        ''' <summary>
        ''' With AutoGenerateColumns off, only the four columns from __BuildControl__control12
        ''' appear, even though SqlDataSource2 selects every column.
        ''' </summary>
        Private Function __BuildControlASPxGridView1() As DevExpress.Web.ASPxGridView.ASPxGridView
            Dim ctrl As New DevExpress.Web.ASPxGridView.ASPxGridView()
            ASPxGridView1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxGridView1"
            ctrl.AutoGenerateColumns = False
            ctrl.DataSourceID = "SqlDataSource2"
            ' Update and delete pass this key as @ID. The column must be present in SqlDataSource2's
            ' select, and its values must convert to the Int32 type of its ID parameters.
            ctrl.KeyFieldName = "ID"
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            __BuildControl__control8(ctrl.SettingsText)
            __BuildControl__control9(ctrl.Settings)
            __BuildControl__control10(ctrl.SettingsPager)
            __BuildControl__control12(ctrl.Columns)
            Return ctrl
        End Function

        ''' <summary>
        ''' Popup content. The toolbar is added before the grid, so the add link renders above it.
        ''' </summary>
        Private Sub __BuildControl__control6(ByVal __ctrl As ControlCollection)
            Dim toolbar As HtmlGenericControl = __BuildControl__control7()
            __ctrl.Add(toolbar)
            Dim grid As DevExpress.Web.ASPxGridView.ASPxGridView = __BuildControlASPxGridView1()
            __ctrl.Add(grid)
        End Sub

        Private Sub __BuildControl__control25(ByVal __ctrl As DevExpress.Web.ASPxPopupControl.PopupWindowContentStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Right
            __ctrl.VerticalAlign = VerticalAlign.Top
        End Sub

        Private Sub __BuildControl__control26(ByVal __ctrl As DevExpress.Web.ASPxPopupControl.PopupControlClientSideEvents)
            ' Closing the popup calls __doPostBack with no target, so the page makes a round trip
            ' after grid edits and Page_Load rebinds the list below to show the changed rows.
            __ctrl.CloseUp = "function(s, e) {" & vbCrLf & vbTab & " //window.location.reload();" & vbCrLf & vbTab & " __doPostBack('','');" & vbCrLf & "}"
        End Sub

        ''' <summary>
        ''' The grid lives inside this popup, so the grid's ClientID carries the popup's prefix as
        ''' well.
        ''' </summary>
        Private Function __BuildControlASPxPopupControl1() As DevExpress.Web.ASPxPopupControl.ASPxPopupControl
            Dim ctrl As New DevExpress.Web.ASPxPopupControl.ASPxPopupControl()
            ASPxPopupControl1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxPopupControl1"
            ctrl.ClientInstanceName = "SiteLinkWindow"
            ctrl.HeaderText = "编辑站点链结"
            ctrl.Height = New Unit(280.0R, UnitType.Pixel)
            ctrl.Width = New Unit(400.0R, UnitType.Pixel)
            ctrl.AllowDragging = True
            ' Set to CloseButton, so a click outside the popup leaves it open while the user
            ' edits.
            ctrl.CloseAction = DevExpress.Web.ASPxClasses.CloseAction.CloseButton
            __BuildControl__control6(ctrl.Controls)
            __BuildControl__control25(ctrl.ContentStyle)
            __BuildControl__control26(ctrl.ClientSideEvents)
            Return ctrl
        End Function

        ''' <summary>
        ''' Read-only source for the repeater. DataReader mode streams rows forward-only, which is
        ''' enough for a plain list.
        ''' </summary>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource1 = ctrl
            ctrl.ID = "SqlDataSource1"
            ctrl.SelectCommand = "SELECT [显示文本], [链结] FROM [SiteLink]"
            ctrl.DataSourceMode = SqlDataSourceMode.DataReader
            ' SqlDataSource2 reads the same named connection string, so the list and the grid read
            ' the same SiteLink table.
            ctrl.ConnectionString = Convert.ToString(System.Web.Compilation.ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), Globalization.CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        Private Function __BuildControl__control28() As Parameter
            Dim param As New Parameter()
            param.Name = "ID"
            param.Type = TypeCode.Int32
            Return param
        End Function

        Private Sub __BuildControl__control27(ByVal __ctrl As ParameterCollection)
            Dim param As Parameter = __BuildControl__control28()
            __ctrl.Add(param)
        End Sub

        Private Function __BuildControl__control30() As Parameter
            Dim param As New Parameter()
            param.Name = "显示文本"
            param.Type = TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control31() As Parameter
            Dim param As New Parameter()
            param.Name = "链结"
            param.Type = TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control32() As Parameter
            Dim param As New Parameter()
            param.Name = "ID"
            param.Type = TypeCode.Int32
            Return param
        End Function

        ''' <summary>
        ''' These parameter names match the @ placeholders of SqlDataSource2's UPDATE. ID is typed Int32, so a key that
        ''' cannot convert fails before the UPDATE runs.
        ''' </summary>
        Private Sub __BuildControl__control29(ByVal __ctrl As ParameterCollection)
            Dim textParam As Parameter = __BuildControl__control30()
            __ctrl.Add(textParam)
            Dim linkParam As Parameter = __BuildControl__control31()
            __ctrl.Add(linkParam)
            Dim idParam As Parameter = __BuildControl__control32()
            __ctrl.Add(idParam)
        End Sub

        Private Function __BuildControl__control34() As Parameter
            Dim param As New Parameter()
            param.Name = "显示文本"
            param.Type = TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control35() As Parameter
            Dim param As New Parameter()
            param.Name = "链结"
            param.Type = TypeCode.String
            Return param
        End Function

        ''' <summary>
        ''' The insert passes only text and link. ID is left out, so the INSERT relies on the table
        ''' to supply it.
        ''' </summary>
        Private Sub __BuildControl__control33(ByVal __ctrl As ParameterCollection)
            Dim textParam As Parameter = __BuildControl__control34()
            __ctrl.Add(textParam)
            Dim linkParam As Parameter = __BuildControl__control35()
            __ctrl.Add(linkParam)
        End Sub

        ''' <summary>
        ''' Editable source for the grid. It keeps the default DataSet mode, unlike SqlDataSource1.
        ''' </summary>
        Private Function __BuildControlSqlDataSource2() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource2 = ctrl
            ctrl.ID = "SqlDataSource2"
            ctrl.DeleteCommand = "DELETE FROM [SiteLink] WHERE [ID] = @ID"
            ctrl.InsertCommand = "INSERT INTO [SiteLink] ([显示文本], [链结]) VALUES (@显示文本, @链结)"
            ' SELECT * brings in the ID column that the grid's KeyFieldName needs. Any other
            ' columns are ignored because the grid generates none of its own.
            ctrl.SelectCommand = "SELECT * FROM [SiteLink]"
            ctrl.UpdateCommand = "UPDATE [SiteLink] SET [显示文本] = @显示文本, [链结] = @链结 WHERE [ID] = @ID"
            ' Each collection's names must match the @ placeholders of its command: @ID for
            ' delete, all three for update, and the two text fields for insert.
            __BuildControl__control27(ctrl.DeleteParameters)
            __BuildControl__control29(ctrl.UpdateParameters)
            __BuildControl__control33(ctrl.InsertParameters)
            ctrl.ConnectionString = Convert.ToString(System.Web.Compilation.ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), Globalization.CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Add order is render order: the heading with its edit panel, the list, the popup, then
        ''' the two sources, which render nothing. Sources can come after their consumers because a
        ''' DataSourceID is only looked up when binding, after the tree is complete.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_sitelinks_ascx)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <h2 align=""left"">" & vbCrLf & "    <img src=""./img/png/16/www_link.png"" border=""0"" />&nbsp;站点链结" & vbCrLf & "    " & vbCrLf & "      <div style=""float:right; clear: left;"" >" & vbCrLf & "        "))
            Dim editPanel As Panel = __BuildControlPanel_EditLink()
            parser.AddParsedSubObject(editPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       </div> " & vbCrLf & "     </h2>     " & vbCrLf & "        "))
            Dim linkRepeater As Repeater = __BuildControlRepeater1()
            parser.AddParsedSubObject(linkRepeater)
            parser.AddParsedSubObject(New LiteralControl("        " & vbCrLf & vbCrLf & vbCrLf))
            Dim popup As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = __BuildControlASPxPopupControl1()
            parser.AddParsedSubObject(popup)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim listSource As SqlDataSource = __BuildControlSqlDataSource1()
            parser.AddParsedSubObject(listSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim editSource As SqlDataSource = __BuildControlSqlDataSource2()
            parser.AddParsedSubObject(editSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' FrameworkInitialize runs before the control's Init, so every field assigned while
        ''' building the tree is set before any later page-lifecycle code uses it.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
