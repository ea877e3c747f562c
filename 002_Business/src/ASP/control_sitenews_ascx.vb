' Builds the site-news user control: an add link in a panel, a Repeater that shows each news
' item's title and content, and a DevExpress pager below. Each repeater item is built with three
' children: a content literal, an edit-link literal and a delete LinkButton. A render delegate
' shows the last two only when IsAdmin() returns True. The delete button carries the row's ID in
' CommandArgument and raises DeleteItem, and page changes raise ASPxPager1_PageIndexChanged.
' Repeater1 gets no data source in this tree, so whatever fills it must set its data and bind it.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Partial Public Class control_sitenews_ascx
        Inherits Control_SiteNews

        ''' <summary>
        ''' Shared by every instance. The first constructor that finds the flag unset reads the
        ''' string resource, and FrameworkInitialize points each instance at it.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Control/SiteNews.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Add link to NewsEdit.aspx with no id. Panel_Edit is a field, so the whole link can be
        ''' shown or hidden as one panel.
        ''' </summary>
        Private Function __BuildControlPanel_Edit() As Panel
            Dim ctrl As New Panel()
            Panel_Edit = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Panel_Edit"
            ctrl.Height = New Unit(25.0R, UnitType.Pixel)
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.Direction = ContentDirection.RightToLeft
            ctrl.HorizontalAlign = HorizontalAlign.Right
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <a href=""./admin/NewsEdit.aspx"">添加&nbsp;<img src=""./img/png/16/add.png"" border=""0""/></a>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Static and bound strings alternate: &lt;h2&gt;, NewsTitle, the closing tag and content
        ''' div, NewsContent, then the closing markup. Both fields are written as they come from the
        ''' row.
        ''' </summary>
        Private Function __BuildControl__control3() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "    <h2>")
            ctrl.SetStaticString(1, "</h2>" & vbCrLf & "        <div style=""text-align:left"">" & vbCrLf & "       ")
            ctrl.SetStaticString(2, vbCrLf & "       " & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "        ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control3
            Return ctrl
        End Function

        Public Sub __DataBind__control3(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Me.Eval("NewsTitle"), Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(Me.Eval("NewsContent"), Globalization.CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' The ID is the only bound slot, between the two static strings. ID 42 gives
        ''' href="./admin/NewsEdit.aspx?id=42". The first static string also opens the div that
        ''' __Render__control2 closes.
        ''' </summary>
        Private Function __BuildControl__control4() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "        <div style=""width: 100%; height: 25px; text-align:right;"">" & vbCrLf & "        <a href=""./admin/NewsEdit.aspx?id=")
            ctrl.SetStaticString(1, """><img border=""0"" src=""./img/edit.gif"" />&nbsp;编辑</a>&nbsp;" & vbCrLf & "            ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control4
            Return ctrl
        End Function

        Public Sub __DataBind__control4(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Me.Eval("ID"), Globalization.CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' The ID "LinkButton1" repeats in every item, but each RepeaterItem is a naming container,
        ''' so the client IDs stay distinct.
        ''' </summary>
        Private Function __BuildControl__control5() As LinkButton
            Dim ctrl As New LinkButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "LinkButton1"
            ' If confirm returns false, the client click handler returns false and no postback
            ' happens, so DeleteItem never runs.
            ctrl.OnClientClick = "if(confirm('确定要删除此内容吗？')) return true;else return false;"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("<img border=""0"" src=""./img/del.gif"" />&nbsp;删除"))
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control5
            AddHandler ctrl.Click, AddressOf DeleteItem
            Return ctrl
        End Function

        Public Sub __DataBinding__control5(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As LinkButton = CType(sender, LinkButton)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The ID is set during binding and kept in CommandArgument, so the Click postback can
            ' tell which row to delete.
            target.CommandArgument = Convert.ToString(Me.Eval("ID"), Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim newsLiteral As DataBoundLiteralControl = __BuildControl__control3()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(newsLiteral)
            Dim editLiteral As DataBoundLiteralControl = __BuildControl__control4()
            parser.AddParsedSubObject(editLiteral)
            Dim deleteButton As LinkButton = __BuildControl__control5()
            parser.AddParsedSubObject(deleteButton)
            ' The delegate replaces the item's normal child rendering, so the three children above
            ' appear only as __Render__control2 writes them.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
        End Sub

        ''' <summary>
        ''' Renders one repeater item by child index, so the add order in __BuildControl__control2 must not change: 0
        ''' is the title and content, 1 is the edit link, 2 is the delete button. Non-admins get
        ''' only index 0. All three are still built and data-bound for every item.
        ''' </summary>
        Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            If IsAdmin() Then
                parameterContainer.Controls(1).RenderControl(__w)
                parameterContainer.Controls(2).RenderControl(__w)
                ' This closes the right-aligned div opened by the first static string of __BuildControl__control4. It is
                ' written only in the admin branch, where that div was also opened, so the markup
                ' stays balanced either way.
                __w.Write("&nbsp;" & vbCrLf & "        </div>" & vbCrLf & "        ")
            End If
        End Sub

        ''' <summary>
        ''' Only an item template is set, so the repeater renders no header or footer around the
        ''' news items.
        ''' </summary>
        Private Function __BuildControlRepeater1() As Repeater
            Dim ctrl As New Repeater()
            Repeater1 = ctrl
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "Repeater1"
            Return ctrl
        End Function

        Private Sub __BuildControl__control6(ByVal __ctrl As DevExpress.Web.ASPxPager.SummaryProperties)
            __ctrl.Text = "页 {0} 总 {1} ({2} 项)"
            __ctrl.Visible = False
        End Sub

        ''' <summary>
        ''' ItemCount 10 with ItemsPerPage 1 gives 10 pages of one item each, and the summary text
        ''' for this pager is hidden.
        ''' </summary>
        Private Function __BuildControlASPxPager1() As DevExpress.Web.ASPxPager.ASPxPager
            Dim ctrl As New DevExpress.Web.ASPxPager.ASPxPager()
            ASPxPager1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "ASPxPager1"
            ctrl.ItemCount = 10
            ctrl.ItemsPerPage = 1
            __BuildControl__control6(ctrl.Summary)
            AddHandler ctrl.PageIndexChanged, AddressOf ASPxPager1_PageIndexChanged
            Return ctrl
        End Function

        ''' <summary>
        ''' Add order is render order: the add panel, the news list, then the pager in its
        ''' right-aligned div.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_sitenews_ascx)
            Dim editPanel As Panel = __BuildControlPanel_Edit()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(editPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim newsRepeater As Repeater = __BuildControlRepeater1()
            parser.AddParsedSubObject(newsRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div style=""width: 100%; height:25px; text-align:right"">" & vbCrLf))
            Dim pager As DevExpress.Web.ASPxPager.ASPxPager = __BuildControlASPxPager1()
            parser.AddParsedSubObject(pager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf & vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' FrameworkInitialize runs before Init, so Panel_Edit, Repeater1 and ASPxPager1 are
        ''' assigned before any later page-lifecycle code uses them.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
