Imports Business
Imports System.Globalization
Imports System.Web.Compilation
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class control_adduploadgroup_ascx
        Inherits Business.Control_AddUpLoadGroup

        ''' <summary>
        ''' Shared by every instance, so the string resource is read once, by the first instance
        ''' constructed. FrameworkInitialize then points each instance at that same resource.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            ' Sets the path that "~/..." URLs such as ~/img/edit.gif and ~/img/del.gif resolve
            ' against.
            Me.AppRelativeVirtualPath = "~/Control/AddUpLoadGroup.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Private Sub __BuildControl__control6(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridColumnEditFormSettings)
            __ctrl.Visible = DevExpress.Web.ASPxClasses.DefaultBoolean.False
        End Sub

        ''' <summary>
        ''' Hidden key column. It is never shown or edited, but it keeps ID among the grid's columns
        ''' next to KeyFieldName.
        ''' </summary>
        Private Function __BuildControl__control5() As DevExpress.Web.ASPxGridView.GridViewDataTextColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewDataTextColumn()
            column.Caption = "ID"
            column.FieldName = "ID"
            column.ReadOnly = True
            column.Visible = False
            column.VisibleIndex = 0
            Me.__BuildControl__control6(column.EditFormSettings)
            Return column
        End Function

        Private Function __BuildControl__control7() As DevExpress.Web.ASPxGridView.GridViewDataTextColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewDataTextColumn()
            column.Caption = "类别"
            column.FieldName = "类别"
            column.VisibleIndex = 0
            Return column
        End Function

        Private Sub __BuildControl__control9(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Visible = True
        End Sub

        Private Sub __BuildControl__control11(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
            __ctrl.Url = "~/img/edit.gif"
        End Sub

        Private Sub __BuildControl__control10(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Visible = True
            Me.__BuildControl__control11(__ctrl.Image)
        End Sub

        ''' <summary>
        ''' Edit column at VisibleIndex 1, 50 pixels wide. It shows the edit button with edit.gif
        ''' and the clear-filter button.
        ''' </summary>
        Private Function __BuildControl__control8() As DevExpress.Web.ASPxGridView.GridViewCommandColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewCommandColumn()
            column.Caption = "编辑"
            column.VisibleIndex = 1
            column.Width = New Unit(50.0, UnitType.Pixel)
            Me.__BuildControl__control9(column.ClearFilterButton)
            Me.__BuildControl__control10(column.EditButton)
            Return column
        End Function

        Private Sub __BuildControl__control14(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
            __ctrl.Url = "~/img/del.gif"
        End Sub

        Private Sub __BuildControl__control13(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Visible = True
            Me.__BuildControl__control14(__ctrl.Image)
        End Sub

        Private Sub __BuildControl__control15(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Visible = True
        End Sub

        Private Sub __BuildControl__control16(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Text = "更新"
        End Sub

        Private Sub __BuildControl__control17(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewCommandColumnButton)
            __ctrl.Text = "取消"
        End Sub

        ''' <summary>
        ''' Delete column at VisibleIndex 2. Besides the delete button with del.gif, it sets the
        ''' captions of the update and cancel buttons that the EditForm editing mode shows.
        ''' </summary>
        Private Function __BuildControl__control12() As DevExpress.Web.ASPxGridView.GridViewCommandColumn
            Dim column As New DevExpress.Web.ASPxGridView.GridViewCommandColumn()
            column.Caption = "删除"
            column.VisibleIndex = 2
            column.Width = New Unit(50.0, UnitType.Pixel)
            Me.__BuildControl__control13(column.DeleteButton)
            Me.__BuildControl__control15(column.ClearFilterButton)
            Me.__BuildControl__control16(column.UpdateButton)
            Me.__BuildControl__control17(column.CancelButton)
            Return column
        End Function

        ''' <summary>
        ''' Columns are added in this order, but VisibleIndex decides the display order. ID (0) is
        ''' hidden, so 类别 (0) comes first, then edit (1), then delete (2).
        ''' </summary>
        Private Sub __BuildControl__control4(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewColumnCollection)
            Dim idColumn As DevExpress.Web.ASPxGridView.GridViewDataTextColumn = Me.__BuildControl__control5()
            __ctrl.Add(idColumn)
            Dim groupColumn As DevExpress.Web.ASPxGridView.GridViewDataTextColumn = Me.__BuildControl__control7()
            __ctrl.Add(groupColumn)
            Dim editColumn As DevExpress.Web.ASPxGridView.GridViewCommandColumn = Me.__BuildControl__control8()
            __ctrl.Add(editColumn)
            Dim deleteColumn As DevExpress.Web.ASPxGridView.GridViewCommandColumn = Me.__BuildControl__control12()
            __ctrl.Add(deleteColumn)
        End Sub

        Private Sub __BuildControl__control18(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewSettings)
            __ctrl.GridLines = System.Web.UI.WebControls.GridLines.Horizontal
        End Sub

        ''' <summary>
        ''' Button captions and the delete prompt. The prompt only appears because
        ''' __BuildControl__control20 turns ConfirmDelete on.
        ''' </summary>
        Private Sub __BuildControl__control19(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewTextSettings)
            __ctrl.CommandCancel = "取消"
            __ctrl.CommandDelete = "删除"
            __ctrl.CommandEdit = "编辑"
            __ctrl.ConfirmDelete = "您确定要删除？删除后该分类下的资源将移至默认分类下"
            __ctrl.CommandUpdate = "更新"
        End Sub

        ''' <summary>
        ''' Dragging and sorting are off, so rows keep the order the SELECT returns them in.
        ''' </summary>
        Private Sub __BuildControl__control20(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewBehaviorSettings)
            __ctrl.AllowDragDrop = False
            __ctrl.AllowSort = False
            __ctrl.ConfirmDelete = True
        End Sub

        ''' <summary>
        ''' The pager fills {0}, {1} and {2} itself. Keep the placeholders if the wording changes.
        ''' </summary>
        Private Sub __BuildControl__control22(ByVal __ctrl As DevExpress.Web.ASPxPager.SummaryProperties)
            __ctrl.Text = "页 {0} 总 {1} ({2} 项)"
        End Sub

        ''' <summary>
        ''' Seven rows per page and at most seven numbered page buttons. For example, 15 listed
        ''' categories give three pages holding 7, 7 and 1 rows.
        ''' </summary>
        Private Sub __BuildControl__control21(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewPagerSettings)
            __ctrl.NumericButtonCount = 7
            __ctrl.PageSize = 7
            Me.__BuildControl__control22(__ctrl.Summary)
        End Sub

        ''' <summary>
        ''' EditForm mode opens a separate form for the row rather than editing cells in place. Only
        ''' visible edit fields appear in it, which leaves out ID.
        ''' </summary>
        Private Sub __BuildControl__control23(ByVal __ctrl As DevExpress.Web.ASPxGridView.ASPxGridViewEditingSettings)
            __ctrl.Mode = DevExpress.Web.ASPxGridView.GridViewEditingMode.EditForm
        End Sub

        ''' <summary>
        ''' The field is set before configuration, so code-behind holds the same instance the tree
        ''' gets. The skin is applied first, so the explicit settings after it override the theme.
        ''' DataSourceID is matched by ID when the grid binds, so it does not matter that
        ''' SqlDataSource1 is built later.
        ''' </summary>
        Private Function __BuildControlASPxGridView1() As DevExpress.Web.ASPxGridView.ASPxGridView
            Dim grid As New DevExpress.Web.ASPxGridView.ASPxGridView()
            Me.ASPxGridView1 = grid
            grid.ApplyStyleSheetSkin(Me.Page)
            grid.ID = "ASPxGridView1"
            grid.AutoGenerateColumns = False
            grid.DataSourceID = "SqlDataSource1"
            grid.KeyFieldName = "ID"
            grid.Width = New Unit(99.0, UnitType.Percentage)
            Me.__BuildControl__control4(grid.Columns)
            Me.__BuildControl__control18(grid.Settings)
            Me.__BuildControl__control19(grid.SettingsText)
            Me.__BuildControl__control20(grid.SettingsBehavior)
            Me.__BuildControl__control21(grid.SettingsPager)
            Me.__BuildControl__control23(grid.SettingsEditing)
            Return grid
        End Function

        ''' <summary>
        ''' The div's only child is the grid. Its render delegate writes the markup around the grid
        ''' itself, so the grid must stay at Controls(0).
        ''' </summary>
        Private Function __BuildControl__control3() As HtmlGenericControl
            Dim container As New HtmlGenericControl("div")
            Dim grid As DevExpress.Web.ASPxGridView.ASPxGridView = Me.__BuildControlASPxGridView1()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(grid)
            container.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control3))
            Return container
        End Function

        ''' <summary>
        ''' Writes leading markup from the string resource (offset 27476, length 324), then the
        ''' grid's client ID. The literal that follows closes a quoted argument and an onclick
        ''' attribute, so the resource text must end inside that argument. Then it writes the add
        ''' link's image and text, the grid, and the closing tags.
        ''' </summary>
        Private Sub __Render__control3(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 27476, 324, True)
            __w.Write(Me.ASPxGridView1.ClientID)
            __w.Write("')""><img src=""../img/png/16/add.png"" border=""0"" />&nbsp;添加</a>" & vbCrLf & "                        </div>" & vbCrLf & "                    ")
            ' Rendering the grid here places it after the add link and before the closing table
            ' markup.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "    " & vbCrLf & "    ")
        End Sub

        ''' <summary>
        ''' Int32, to match the integer key the grid passes for DELETE.
        ''' </summary>
        Private Function __BuildControl__control25() As Parameter
            Dim param As New Parameter()
            param.Name = "ID"
            param.Type = TypeCode.Int32
            Return param
        End Function

        Private Sub __BuildControl__control24(ByVal __ctrl As ParameterCollection)
            Dim idParam As Parameter = Me.__BuildControl__control25()
            __ctrl.Add(idParam)
        End Sub

        Private Function __BuildControl__control27() As Parameter
            Dim param As New Parameter()
            param.Name = "类别"
            param.Type = TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control28() As Parameter
            Dim param As New Parameter()
            param.Name = "ID"
            param.Type = TypeCode.Int32
            Return param
        End Function

        ''' <summary>
        ''' Both UPDATE parameters: the new 类别 from the edit form and ID from the row key.
        ''' </summary>
        Private Sub __BuildControl__control26(ByVal __ctrl As ParameterCollection)
            Dim groupParam As Parameter = Me.__BuildControl__control27()
            __ctrl.Add(groupParam)
            Dim idParam As Parameter = Me.__BuildControl__control28()
            __ctrl.Add(idParam)
        End Sub

        Private Function __BuildControl__control30() As Parameter
            Dim param As New Parameter()
            param.Name = "类别"
            param.Type = TypeCode.String
            Return param
        End Function

        Private Sub __BuildControl__control29(ByVal __ctrl As ParameterCollection)
            Dim groupParam As Parameter = Me.__BuildControl__control30()
            __ctrl.Add(groupParam)
        End Sub

        ''' <summary>
        ''' This parameter has a default value, so the SELECT filters out rows whose 类别 equals 默认分类.
        ''' That category therefore never appears in the grid and cannot be edited or deleted from
        ''' it.
        ''' </summary>
        Private Function __BuildControl__control32() As Parameter
            Dim param As New Parameter()
            param.Name = "类别"
            param.DefaultValue = "默认分类"
            Return param
        End Function

        Private Sub __BuildControl__control31(ByVal __ctrl As ParameterCollection)
            Dim groupParam As Parameter = Me.__BuildControl__control32()
            __ctrl.Add(groupParam)
        End Sub

        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim dataSource As New SqlDataSource()
            Me.SqlDataSource1 = dataSource
            dataSource.ID = "SqlDataSource1"
            dataSource.DeleteCommand = "DELETE FROM [filegroup] WHERE [ID] = @ID"
            dataSource.InsertCommand = "INSERT INTO [filegroup] ([类别]) VALUES (@类别)"
            ' Example: with rows (1, 默认分类) and (2, X), only row 2 is listed.
            dataSource.SelectCommand = "SELECT * FROM [filegroup] WHERE ([类别] != @类别)"
            dataSource.UpdateCommand = "UPDATE [filegroup] SET [类别] = @类别 WHERE [ID] = @ID"
            Me.__BuildControl__control24(dataSource.DeleteParameters)
            Me.__BuildControl__control26(dataSource.UpdateParameters)
            Me.__BuildControl__control29(dataSource.InsertParameters)
            Me.__BuildControl__control31(dataSource.SelectParameters)
            ' Reads the ShiTiConnectionString entry from configuration.
            dataSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
            Return dataSource
        End Function

        ''' <summary>
        ''' The grid's container and its data source are added to the same control collection, the
        ''' popup's.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal __ctrl As ControlCollection)
            Dim container As HtmlGenericControl = Me.__BuildControl__control3()
            __ctrl.Add(container)
            Dim dataSource As SqlDataSource = Me.__BuildControlSqlDataSource1()
            __ctrl.Add(dataSource)
        End Sub

        ''' <summary>
        ''' When the popup closes, the browser reloads the whole page.
        ''' </summary>
        Private Sub __BuildControl__control33(ByVal __ctrl As DevExpress.Web.ASPxPopupControl.PopupControlClientSideEvents)
            __ctrl.CloseUp = "function(s, e) {" & vbCrLf & vbTab & "window.location.reload();" & vbCrLf & "}"
        End Sub

        Private Sub __BuildControl__control34(ByVal __ctrl As DevExpress.Web.ASPxPopupControl.PopupWindowContentStyle)
            __ctrl.VerticalAlign = System.Web.UI.WebControls.VerticalAlign.Top
        End Sub

        ''' <summary>
        ''' ClientInstanceName "UpLoadGroupWindow" is the global name that the script in
        ''' __BuildControlTree calls ShowAtElement on, so both must change together. With
        ''' CloseAction set to CloseButton, the popup closes through its close button.
        ''' </summary>
        Private Function __BuildControlASPxPopupControl1() As DevExpress.Web.ASPxPopupControl.ASPxPopupControl
            Dim popup As New DevExpress.Web.ASPxPopupControl.ASPxPopupControl()
            Me.ASPxPopupControl1 = popup
            popup.ApplyStyleSheetSkin(Me.Page)
            popup.ID = "ASPxPopupControl1"
            popup.ClientInstanceName = "UpLoadGroupWindow"
            popup.HeaderText = "设置上传类别"
            popup.Height = New Unit(200.0, UnitType.Pixel)
            popup.CloseAction = DevExpress.Web.ASPxClasses.CloseAction.CloseButton
            popup.AllowDragging = True
            Me.__BuildControl__control2(popup.Controls)
            Me.__BuildControl__control33(popup.ClientSideEvents)
            Me.__BuildControl__control34(popup.ContentStyle)
            Return popup
        End Function

        ''' <summary>
        ''' The script defines ShowUpLoadGroupWindow(showItem), which shows the popup next to the
        ''' given element and returns false. An onclick handler can return that value to cancel the
        ''' link's navigation. The popup and a trailing line break follow the script.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_adduploadgroup_ascx)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script language=""javascript"" type=""text/javascript"">" & vbCrLf & "    //显示向用户显示窗口（接口函数）" & vbCrLf & "    function ShowUpLoadGroupWindow( showItem )" & vbCrLf & "    {                " & vbCrLf & "        UpLoadGroupWindow.ShowAtElement(showItem);" & vbCrLf & "       return false;" & vbCrLf & "    }" & vbCrLf & "</script>" & vbCrLf & vbCrLf))
            Dim popup As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = Me.__BuildControlASPxPopupControl1()
            parser.AddParsedSubObject(popup)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' The resource pointer is set before the tree is built, so the resource text is there when
        ''' __Render__control3 writes from it.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
