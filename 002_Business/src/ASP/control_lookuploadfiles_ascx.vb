' Builds the control tree of a user control that lists uploaded files. At the top is a search
' panel with category and uploader drop-downs, a search button, a link to the user's own files and
' a progress indicator. Below it is a four-column paged data view fed by a SQL data source over
' the [file] table, followed by a user-info control. FrameworkInitialize points the control at a
' string resource that is read once per type, then calls __BuildControlTree. That method calls one
' builder per child, and each builder creates a control, stores it in an inherited field and
' configures it. Data view items come from a template whose DataBinding handlers use Eval to copy
' columns of the current row into labels and literal markup.
Imports Business
Namespace Global.ASP

    Partial Public Class control_lookuploadfiles_ascx
        Inherits Business.Control_LookUpLoadFiles

        ''' <summary>
        ''' Shared by every instance in the application domain. It becomes True once the first
        ''' instance has loaded the string resource, so later constructors skip the read.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the string resource that FrameworkInitialize passes to SetStringResourcePointer.
        ''' The resource-based literal in the search panel is taken from it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Runs for every instance. Setting the app-relative path lets server controls inside
        ''' resolve relative URLs against the control's own folder rather than the hosting page's.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Control/LookUpLoadFiles.ascx"
            ' Only the first constructed instance reads the resource; later instances reuse the
            ' shared copy.
            If Not control_lookuploadfiles_ascx.__initialized Then
                control_lookuploadfiles_ascx.__stringResource = Me.ReadStringResource()
                control_lookuploadfiles_ascx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Caption for the category drop-down. The inherited field is assigned first, so base-class
        ''' code works on this same instance. ApplyStyleSheetSkin applies the page's stylesheet skin
        ''' before the local settings, so the text and width set below override the skin.
        ''' </summary>
        Private Function __BuildControlASPxLabel2() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            Me.ASPxLabel2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel2"
            ' Caption text reads "select category".
            ctrl.Text = "选择分类："
            ctrl.Width = New System.Web.UI.WebControls.Unit(73.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' The category box's "All" item has the value "*". The uploader box's "All" item uses its
        ''' own text as its value, so code that detects the All choice must compare against "*" for
        ''' category and "全部" for uploader.
        ''' </summary>
        Private Function __BuildControl__control5() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "全部"
            item.ValueString = "*"
            Return item
        End Function

        ''' <summary>
        ''' Adds the All entry as the first item of the category box.
        ''' </summary>
        Private Sub __BuildControl__control4(ByVal __ctrl As DevExpress.Web.ASPxEditors.ListEditItemCollection)
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = Me.__BuildControl__control5()
            __ctrl.Add(item)
        End Sub

        ''' <summary>
        ''' Category filter drop-down. Index 0 is the All item added by the next call, so the box
        ''' opens on All.
        ''' </summary>
        Private Function __BuildControlASPxComboBox1() As DevExpress.Web.ASPxEditors.ASPxComboBox
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
            Me.ASPxComboBox1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxComboBox1"
            ctrl.SelectedIndex = 0
            Me.__BuildControl__control4(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption for the uploader drop-down; it is 73px wide, the same as the category caption.
        ''' </summary>
        Private Function __BuildControlASPxLabel4() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            Me.ASPxLabel4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel4"
            ctrl.Text = "上传者："
            ctrl.Width = New System.Web.UI.WebControls.Unit(73.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' The value is the same string as the text, so both Text and Value of the selected item
        ''' read 全部 when All is chosen.
        ''' </summary>
        Private Function __BuildControl__control7() As DevExpress.Web.ASPxEditors.ListEditItem
            Dim item As New DevExpress.Web.ASPxEditors.ListEditItem()
            item.Text = "全部"
            item.ValueString = "全部"
            Return item
        End Function

        ''' <summary>
        ''' Adds the uploader box's All entry at index 0.
        ''' </summary>
        Private Sub __BuildControl__control6(ByVal __ctrl As DevExpress.Web.ASPxEditors.ListEditItemCollection)
            Dim item As DevExpress.Web.ASPxEditors.ListEditItem = Me.__BuildControl__control7()
            __ctrl.Add(item)
        End Sub

        ''' <summary>
        ''' Uploader filter drop-down, which also opens on its All item at index 0.
        ''' </summary>
        Private Function __BuildControlASPxComboBox_user() As DevExpress.Web.ASPxEditors.ASPxComboBox
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxComboBox()
            Me.ASPxComboBox_user = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxComboBox_user"
            ctrl.SelectedIndex = 0
            Me.__BuildControl__control6(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Search button (检索), a standard postback button sized 53 by 24 pixels. No Click handler
        ''' is attached here.
        ''' </summary>
        Private Function __BuildControlButton_Filter() As System.Web.UI.WebControls.Button
            Dim ctrl As New System.Web.UI.WebControls.Button()
            Me.Button_Filter = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Button_Filter"
            ctrl.Height = New System.Web.UI.WebControls.Unit(24.0R, System.Web.UI.WebControls.UnitType.Pixel)
            ctrl.Text = "检索"
            ctrl.Width = New System.Web.UI.WebControls.Unit(53.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Link to the user's own file management page. The control resolves the leading ~ to the
        ''' application root, so the link works wherever the host page sits.
        ''' </summary>
        Private Function __BuildControlASPxHyperLink1() As DevExpress.Web.ASPxEditors.ASPxHyperLink
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxHyperLink()
            Me.ASPxHyperLink1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxHyperLink1"
            ctrl.NavigateUrl = "~/user/LookUpLoadFiles_My.aspx"
            ctrl.Text = "管理我的资源"
            ctrl.Width = New System.Web.UI.WebControls.Unit(80.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Progress template content. The img src is raw markup, not a server URL, so the browser
        ''' resolves ../img against the hosting page's URL rather than this control's folder.
        ''' </summary>
        Private Sub __BuildControl__control8(ByVal __ctrl As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                <img src=""../img/progress1.gif"" />" & vbCrLf & "                                刷新数据..." & vbCrLf & "                            "))
        End Sub

        ''' <summary>
        ''' UpdateProgress shows its template while an asynchronous postback is running. No
        ''' AssociatedUpdatePanelID is set, so it reacts to asynchronous postbacks from any
        ''' UpdatePanel on the page.
        ''' </summary>
        Private Function __BuildControlUpdateProgress1() As System.Web.UI.UpdateProgress
            Dim ctrl As New System.Web.UI.UpdateProgress()
            Me.UpdateProgress1 = ctrl
            ' The template is built each time the control instantiates it, by calling
            ' __BuildControl__control8 on a fresh container.
            ctrl.ProgressTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control8))
            ctrl.ID = "UpdateProgress1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the search panel's single content pane as one table row. Literals and controls
        ''' are added alternately, so the order of calls is the render order. That order is:
        ''' category caption and box, uploader caption and box, search button, management link, a
        ''' block of markup from the string resource, the progress indicator, and a final empty
        ''' cell.
        ''' </summary>
        Private Function __BuildControl__control3() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim content As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            content.ApplyStyleSheetSkin(Me.Page)
            Dim parser As System.Web.UI.IParserAccessor = content
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            <table>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""width: 34px"">" & vbCrLf & "                        "))
            Dim categoryLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel2()
            parser.AddParsedSubObject(categoryLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 54px"">" & vbCrLf & "                        "))
            Dim categoryComboBox As DevExpress.Web.ASPxEditors.ASPxComboBox = Me.__BuildControlASPxComboBox1()
            parser.AddParsedSubObject(categoryComboBox)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 75px"">"))
            Dim uploaderLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel4()
            parser.AddParsedSubObject(uploaderLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 145px"">" & vbCrLf & "                        "))
            Dim uploaderComboBox As DevExpress.Web.ASPxEditors.ASPxComboBox = Me.__BuildControlASPxComboBox_user()
            parser.AddParsedSubObject(uploaderComboBox)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 118px"">" & vbCrLf & "                        "))
            Dim filterButton As System.Web.UI.WebControls.Button = Me.__BuildControlButton_Filter()
            parser.AddParsedSubObject(filterButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & "                    <td align=""center"" width=""150"">" & vbCrLf & "                        "))
            Dim manageLink As DevExpress.Web.ASPxEditors.ASPxHyperLink = Me.__BuildControlASPxHyperLink1()
            parser.AddParsedSubObject(manageLink)
            ' This markup comes from the shared string resource, not an inline string. It depends
            ' on SetStringResourcePointer having run in FrameworkInitialize before this builder is
            ' called.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(38316, 355, True))
            Dim progress As System.Web.UI.UpdateProgress = Me.__BuildControlUpdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td align=""center"" width=""150"">" & vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & vbCrLf & "        "))
            Return content
        End Function

        ''' <summary>
        ''' A round panel keeps its body in a PanelCollection; this adds the one content pane.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = Me.__BuildControl__control3()
            __ctrl.Add(content)
        End Sub

        ''' <summary>
        ''' The ~ path is resolved to the application root, so the header icon is found from any
        ''' page depth.
        ''' </summary>
        Private Sub __BuildControl__control9(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
            __ctrl.Url = "~/img/png/16/find_base.png"
        End Sub

        ''' <summary>
        ''' Search panel with the header 检索数据 ("search data"). Its body is the filter table from
        ''' __BuildControl__control3, and its header shows a 16px find icon.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            Me.ASPxRoundPanel1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxRoundPanel1"
            ctrl.HeaderText = "检索数据"
            ctrl.Width = New System.Web.UI.WebControls.Unit(200.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Me.__BuildControl__control2(ctrl.PanelCollection)
            Me.__BuildControl__control9(ctrl.HeaderImage)
            Return ctrl
        End Function

        ''' <summary>
        ''' The literal has three static strings and two data-bound slots. They render in the order
        ''' static 0, bound 0, static 1, bound 1, static 2. Bound 0 sits inside a single-quoted
        ''' JavaScript argument in an onclick attribute, and bound 1 is the link text.
        ''' </summary>
        Private Function __BuildControl__control11() As System.Web.UI.DataBoundLiteralControl
            Dim ctrl As New System.Web.UI.DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "        <b>上传者</b>:" & vbCrLf & "        <a href=""javascript:void(0)"" onclick=""OnShowUserInfo( this,'")
            ctrl.SetStaticString(1, "' )"">")
            ctrl.SetStaticString(2, "</a>        " & vbCrLf & "        <br />" & vbCrLf & "        <b>类别</b>:" & vbCrLf & "        ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control11
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs once per data view item when it is data-bound. Eval reads the 上传者 (uploader) column
        ''' from the row currently being bound, and the cast container exposes that item.
        ''' </summary>
        Public Sub __DataBind__control11(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' Escapes in two layers, innermost first. Backslashes and quotes are escaped for the
            ' JavaScript string, then the result is HTML-encoded for the attribute. For example,
            ' a\b&c becomes a\\b&c and then a\\b&amp;c. The browser decodes the attribute back to
            ' a\\b&c, and the script sees a\b&c. Reversing the order would leave the escapes
            ' inside the HTML entities.
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Me.Eval("上传者"), System.Globalization.CultureInfo.CurrentCulture).Replace("\", "\\").Replace("'", "\'")))
            ' The same value is shown as link text, so it needs only HTML encoding.
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Me.Eval("上传者"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        ''' <summary>
        ''' Category label inside each item, bound to the 类别 column.
        ''' </summary>
        Private Function __BuildControl__control12() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "类别Label"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control12
            Return ctrl
        End Function

        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.WebControls.Label = CType(sender, System.Web.UI.WebControls.Label)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' A plain Label writes Text without encoding, so the value is encoded here. For
            ' example, a category named <b> is shown literally instead of becoming a tag.
            target.Text = System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Me.Eval("类别"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' File name label. EncodeHtml makes the control encode the bound text when it renders.
        ''' </summary>
        Private Function __BuildControl__control13() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel1"
            ctrl.EncodeHtml = True
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control13
            Return ctrl
        End Function

        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DevExpress.Web.ASPxEditors.ASPxLabel = CType(sender, DevExpress.Web.ASPxEditors.ASPxLabel)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' No HtmlEncode here, because this label has EncodeHtml set to True and encodes on
            ' render. Encoding here as well would display a&b as a&amp;b.
            target.Text = System.Convert.ToString(Me.Eval("文件名"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Download count label, bound to the 下载次数 column.
        ''' </summary>
        Private Function __BuildControl__control14() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "下载次数Label"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return ctrl
        End Function

        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.WebControls.Label = CType(sender, System.Web.UI.WebControls.Label)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' Written without encoding. Conversion uses the request's current culture; for an
            ' integer this gives plain digits.
            target.Text = System.Convert.ToString(Me.Eval("下载次数"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Upload date label, bound to the 上传日期 column.
        ''' </summary>
        Private Function __BuildControl__control15() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "上传日期Label"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control15
            Return ctrl
        End Function

        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.WebControls.Label = CType(sender, System.Web.UI.WebControls.Label)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' Conversion uses the current culture, so the same date renders with different day and
            ' month order under different request cultures. For example, 3 April may read 4/3 in
            ' one culture and 03/04 in another.
            target.Text = System.Convert.ToString(Me.Eval("上传日期"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Description label. It encodes on render for the same reason as the file name label.
        ''' </summary>
        Private Function __BuildControl__control16() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxLabel3"
            ctrl.EncodeHtml = True
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control16
            Return ctrl
        End Function

        Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DevExpress.Web.ASPxEditors.ASPxLabel = CType(sender, DevExpress.Web.ASPxEditors.ASPxLabel)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' The raw 描述 (description) value is assigned; the label's own encoding handles markup
            ' characters.
            target.Text = System.Convert.ToString(Me.Eval("描述"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Two static strings around one bound slot: the ID placed inside the download link's href.
        ''' </summary>
        Private Function __BuildControl__control17() As System.Web.UI.DataBoundLiteralControl
            Dim ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "            <div style=""width: 100%; height: 22px; text-align: right"">" & vbCrLf & "             <a href=""downloadfiles.aspx?id=")
            ctrl.SetStaticString(1, """>下载</a>" & vbCrLf & "            </div>" & vbCrLf & "    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control17
            Return ctrl
        End Function

        Public Sub __DataBind__control17(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            Dim Container As DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer = CType(target.BindingContainer, DevExpress.Web.ASPxDataView.DataViewItemTemplateContainer)
            ' The row's ID becomes the id query value. The href is relative, so the browser
            ' resolves downloadfiles.aspx against the hosting page's folder, and the link only
            ' works where that page sits beside it.
            target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("ID"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds one data view item, and runs once per item. The order of these calls fixes the
        ''' visual order: uploader link, category, file name, download count, upload date,
        ''' description, then the right-aligned download link. Each bound child registers its own
        ''' DataBinding handler when it is built.
        ''' </summary>
        Private Sub __BuildControl__control10(ByVal __ctrl As System.Web.UI.Control)
            Dim uploaderLiteral As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control11()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(uploaderLiteral)
            Dim categoryLabel As System.Web.UI.WebControls.Label = Me.__BuildControl__control12()
            parser.AddParsedSubObject(categoryLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<br />" & vbCrLf & "        <b>文件名</b>:" & vbCrLf & "        "))
            Dim fileNameLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControl__control13()
            parser.AddParsedSubObject(fileNameLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "       " & vbCrLf & "        <br />" & vbCrLf & "        <b>下载次数</b>:" & vbCrLf & "        "))
            Dim downloadCountLabel As System.Web.UI.WebControls.Label = Me.__BuildControl__control14()
            parser.AddParsedSubObject(downloadCountLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<br />" & vbCrLf & "        <b>上传日期</b>:" & vbCrLf & "        "))
            Dim uploadDateLabel As System.Web.UI.WebControls.Label = Me.__BuildControl__control15()
            parser.AddParsedSubObject(uploadDateLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<br />" & vbCrLf & "        <b>描述</b>:" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim descriptionLabel As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControl__control16()
            parser.AddParsedSubObject(descriptionLabel)
            Dim downloadLiteral As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control17()
            parser.AddParsedSubObject(downloadLiteral)
        End Sub

        Private Sub __BuildControl__control19(ByVal __ctrl As DevExpress.Web.ASPxPager.SummaryProperties)
            ' The pager fills {0} and {1} at render time; the fixed text reads "page … total …".
            __ctrl.Text = "页 {0} 总 {1}"
        End Sub

        ''' <summary>
        ''' Places the pager below the items only, and applies the summary format.
        ''' </summary>
        Private Sub __BuildControl__control18(ByVal __ctrl As DevExpress.Web.ASPxPager.PagerSettingsEx)
            __ctrl.Position = System.Web.UI.WebControls.PagerPosition.Bottom
            Me.__BuildControl__control19(__ctrl.Summary)
        End Sub

        ''' <summary>
        ''' Every item is left-aligned in extra-small text with a fixed 120px height, so long
        ''' descriptions share that height instead of growing rows unevenly.
        ''' </summary>
        Private Sub __BuildControl__control20(ByVal __ctrl As DevExpress.Web.ASPxDataView.DataViewItemStyle)
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
            __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XSmall
            __ctrl.Height = New System.Web.UI.WebControls.Unit(120.0R, System.Web.UI.WebControls.UnitType.Pixel)
        End Sub

        ''' <summary>
        ''' Removes the pager's left padding.
        ''' </summary>
        Private Sub __BuildControl__control22(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
            __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(0.0R, System.Web.UI.WebControls.UnitType.Pixel)
        End Sub

        Private Sub __BuildControl__control21(ByVal __ctrl As DevExpress.Web.ASPxPager.PagerStyle)
            Me.__BuildControl__control22(__ctrl.Paddings)
        End Sub

        ''' <summary>
        ''' Paged view of file records, laid out four items per row at full width.
        ''' </summary>
        Private Function __BuildControlASPxDataView1() As DevExpress.Web.ASPxDataView.ASPxDataView
            Dim ctrl As New DevExpress.Web.ASPxDataView.ASPxDataView()
            Me.ASPxDataView1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
            ctrl.ID = "ASPxDataView1"
            ' The data source is looked up by ID when binding happens, not now. This lets it be
            ' added to the tree after the view. Renaming either ID without the other breaks the
            ' lookup.
            ctrl.DataSourceID = "SqlDataSource1"
            ctrl.ColumnCount = 4
            ctrl.Width = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Percentage)
            Me.__BuildControl__control18(ctrl.PagerSettings)
            Me.__BuildControl__control20(ctrl.ItemStyle)
            Me.__BuildControl__control21(ctrl.PagerStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' ID parameter for DELETE. Its Int32 type converts an incoming key such as "7" to the
        ''' integer 7 before the command runs.
        ''' </summary>
        Private Function __BuildControl__control24() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "ID"
            param.Type = System.TypeCode.Int32
            Return param
        End Function

        ''' <summary>
        ''' Delete needs only the key.
        ''' </summary>
        Private Sub __BuildControl__control23(ByVal __ctrl As System.Web.UI.WebControls.ParameterCollection)
            Dim idParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control24()
            __ctrl.Add(idParam)
        End Sub

        ''' <summary>
        ''' Parameter names omit the @ used in the SQL text; the data source adds the prefix when it
        ''' builds each command.
        ''' </summary>
        Private Function __BuildControl__control26() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "上传者"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control27() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "类别"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control28() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "文件名"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control29() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "下载次数"
            param.Type = System.TypeCode.Int32
            Return param
        End Function

        ''' <summary>
        ''' Incoming date values are converted to DateTime before being sent to the database.
        ''' </summary>
        Private Function __BuildControl__control30() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "上传日期"
            param.Type = System.TypeCode.DateTime
            Return param
        End Function

        Private Function __BuildControl__control31() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "描述"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control32() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "ID"
            param.Type = System.TypeCode.Int32
            Return param
        End Function

        ''' <summary>
        ''' Update parameters: the six data columns, followed by ID for the WHERE clause that
        ''' selects the row to change.
        ''' </summary>
        Private Sub __BuildControl__control25(ByVal __ctrl As System.Web.UI.WebControls.ParameterCollection)
            Dim uploaderParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control26()
            __ctrl.Add(uploaderParam)
            Dim categoryParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control27()
            __ctrl.Add(categoryParam)
            Dim fileNameParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control28()
            __ctrl.Add(fileNameParam)
            Dim downloadCountParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control29()
            __ctrl.Add(downloadCountParam)
            Dim uploadDateParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control30()
            __ctrl.Add(uploadDateParam)
            Dim descriptionParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control31()
            __ctrl.Add(descriptionParam)
            Dim idParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control32()
            __ctrl.Add(idParam)
        End Sub

        Private Function __BuildControl__control34() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "上传者"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control35() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "类别"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control36() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "文件名"
            param.Type = System.TypeCode.String
            Return param
        End Function

        Private Function __BuildControl__control37() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "下载次数"
            param.Type = System.TypeCode.Int32
            Return param
        End Function

        Private Function __BuildControl__control38() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "上传日期"
            param.Type = System.TypeCode.DateTime
            Return param
        End Function

        Private Function __BuildControl__control39() As System.Web.UI.WebControls.Parameter
            Dim param As New System.Web.UI.WebControls.Parameter()
            param.Name = "描述"
            param.Type = System.TypeCode.String
            Return param
        End Function

        ''' <summary>
        ''' The same six columns without ID, since the INSERT statement leaves ID to the database.
        ''' </summary>
        Private Sub __BuildControl__control33(ByVal __ctrl As System.Web.UI.WebControls.ParameterCollection)
            Dim uploaderParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control34()
            __ctrl.Add(uploaderParam)
            Dim categoryParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control35()
            __ctrl.Add(categoryParam)
            Dim fileNameParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control36()
            __ctrl.Add(fileNameParam)
            Dim downloadCountParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control37()
            __ctrl.Add(downloadCountParam)
            Dim uploadDateParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control38()
            __ctrl.Add(uploadDateParam)
            Dim descriptionParam As System.Web.UI.WebControls.Parameter = Me.__BuildControl__control39()
            __ctrl.Add(descriptionParam)
        End Sub

        ''' <summary>
        ''' Data source for the file list. It holds select, insert, update and delete commands over
        ''' the [file] table, each with its parameter set.
        ''' </summary>
        Private Function __BuildControlSqlDataSource1() As System.Web.UI.WebControls.SqlDataSource
            Dim ctrl As New System.Web.UI.WebControls.SqlDataSource()
            Me.SqlDataSource1 = ctrl
            ctrl.ID = "SqlDataSource1"
            ctrl.DeleteCommand = "DELETE FROM [file] WHERE [ID] = @ID"
            ctrl.InsertCommand = "INSERT INTO [file] ([上传者], [类别], [文件名], [下载次数], [上传日期], [描述]) VALUES (@上传者, @类别, @文件名, @下载次数, @上传日期, @描述)"
            ' Returns every row of [file], newest upload first; the query itself applies no
            ' filter.
            ctrl.SelectCommand = "SELECT [ID], [上传者], [类别], [文件名], [下载次数], [上传日期], [描述] FROM [file] ORDER BY [上传日期] DESC"
            ctrl.UpdateCommand = "UPDATE [file] SET [上传者] = @上传者, [类别] = @类别, [文件名] = @文件名, [下载次数] = @下载次数, [上传日期] = @上传日期, [描述] = @描述 WHERE [ID] = @ID"
            ' Uses the entry:table form, naming the cache dependency entry shiti and the file
            ' table. It is only consulted when the data source caches its select results.
            ctrl.SqlCacheDependency = "shiti:file"
            Me.__BuildControl__control23(ctrl.DeleteParameters)
            Me.__BuildControl__control25(ctrl.UpdateParameters)
            Me.__BuildControl__control33(ctrl.InsertParameters)
            ' Reads the named entry from the application's connectionStrings configuration when
            ' the control is built.
            ctrl.ConnectionString = System.Convert.ToString(System.Web.Compilation.ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), System.Globalization.CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Nested user-info user control, created directly rather than loaded from its path.
        ''' </summary>
        Private Function __BuildControlShowUserInfo1() As control_showuserinfo_ascx
            Dim ctrl As New control_showuserinfo_ascx()
            Me.ShowUserInfo1 = ctrl
            ' Because the control is created with New rather than LoadControl, this call is needed
            ' to attach it to the page and run its own initialization, which builds its children.
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "ShowUserInfo1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the children in render order. A 40px left-padded div holds the search panel,
        ''' followed by the data view, the data source and the user-info control.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_lookuploadfiles_ascx)
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<div style=""width: 100%; padding-left:40px"">" & vbCrLf & "    <br />" & vbCrLf))
            Dim roundPanel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = Me.__BuildControlASPxRoundPanel1()
            parser.AddParsedSubObject(roundPanel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</div>" & vbCrLf & "&nbsp;" & vbCrLf))
            Dim dataView As DevExpress.Web.ASPxDataView.ASPxDataView = Me.__BuildControlASPxDataView1()
            parser.AddParsedSubObject(dataView)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim dataSource As System.Web.UI.WebControls.SqlDataSource = Me.__BuildControlSqlDataSource1()
            ' The data source renders no markup; it only needs to be in the tree so the data view
            ' can find it by ID.
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "&nbsp;<br />" & vbCrLf & vbCrLf))
            Dim userInfo As control_showuserinfo_ascx = Me.__BuildControlShowUserInfo1()
            parser.AddParsedSubObject(userInfo)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' Builds the whole tree during framework initialization, before Init, so the children
        ''' exist for later page events.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before __BuildControlTree, because the resource-based literal in the search
            ' panel reads from this pointer.
            Me.SetStringResourcePointer(control_lookuploadfiles_ascx.__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub

    End Class

End Namespace
