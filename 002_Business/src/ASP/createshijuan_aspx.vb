' Builds the control tree of a page with a four-step Wizard. The page subclasses CreateShiJuan,
' which holds the control fields filled in here and the Next and Finish click handlers. The
' runtime constructs the page and then calls FrameworkInitialize, which points the page at a
' shared string resource and calls __BuildControlTree. That method builds the document top-down:
' head, form, Wizard, then each WizardStep with a round panel and its editors. Each builder stores
' its control in the inherited field before returning it, so the base class can read the editors.
' The string resource and the file dependencies are loaded once and shared by every instance.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports DevExpress.Web.ASPxEditors

Namespace Global.ASP
    ''' <summary>
    ''' Besides deriving from CreateShiJuan, the class declares IHttpHandler, so the runtime can
    ''' hand the request straight to ProcessRequest on an instance.
    ''' </summary>
    Public Class createshijuan_aspx
        Inherits CreateShiJuan
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Becomes True after the first constructor has filled both shared fields below; later
        ''' constructors then skip the loading block.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Resource handle returned by ReadStringResource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer so that the offsets given to CreateResourceBasedLiteralControl
        ''' can be resolved.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the two dependency paths, built once and attached to every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' AppRelativeVirtualPath is set on every instance, but the resource and dependency loading
        ''' runs only while __initialized is still False.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/CreateShiJuan.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' In VB the bound 1 is the upper index, so this array has two slots, 0 and 1,
                ' which matches the two paths assigned below.
                Dim dependencies(1) As String
                dependencies(0) = "~/CreateShiJuan.aspx"
                dependencies(1) = "~/CreateShiJuan.aspx.cs"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                ' The flag is raised only after both shared fields are assigned, so no later
                ' constructor finds it True with those fields still unset.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' The title's text is a parsed literal child, not a Text property, so it renders inside
        ''' the title element just as markup would.
        ''' </summary>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("无标题页"))
            Return ctrl
        End Function

        ''' <summary>
        ''' The title goes in first and is followed by the resource block at offset 13926 with size
        ''' 1837, so the block renders after the title inside the head.
        ''' </summary>
        Private Function __BuildControl__control2() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Dim pageTitle As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(pageTitle)
            ' The third argument of CreateResourceBasedLiteralControl says whether the block is
            ' ASCII only. In this page only the final block of PanelContent4 passes True.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13926, 1837, False))
            Return ctrl
        End Function

        ''' <summary>
        ''' TemplateControl is set before ApplyStyleSheetSkin so that the skin lookup resolves
        ''' against this page. The inline colour and font are assigned afterwards and override
        ''' whatever the skin set.
        ''' </summary>
        Private Function __BuildControl__control7() As LinkButton
            Dim ctrl As New LinkButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SideBarButton"
            ' The three arguments are red, green and blue with no alpha argument, so the
            ' background is fully opaque.
            ctrl.BackColor = System.Drawing.Color.FromArgb(80, 124, 209)
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.ForeColor = System.Drawing.Color.White
            Return ctrl
        End Function

        ''' <summary>
        ''' Template method run once for each DataList item. It fills the item with whitespace, a
        ''' new LinkButton and more whitespace.
        ''' </summary>
        Private Sub __BuildControl__control6(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            ' Every item gets its own button with the ID "SideBarButton". The IDs do not clash
            ' because each DataListItem is a naming container.
            Dim button As LinkButton = __BuildControl__control7()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Only the selected item's style is made bold; other items keep the default style.
        ''' </summary>
        Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
        End Sub

        ''' <summary>
        ''' The ItemTemplate wraps __BuildControl__control6 in a CompiledTemplateBuilder, so that
        ''' method runs each time the list instantiates an item, not once here.
        ''' </summary>
        Private Function __BuildControl__control5() As DataList
            Dim ctrl As New DataList()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control6))
            ctrl.ID = "SideBarList"
            __BuildControl__control8(ctrl.SelectedItemStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' SideBarTemplate body for Wizard1. It places SideBarList between two whitespace literals.
        ''' </summary>
        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim list As DataList = __BuildControl__control5()
            parser.AddParsedSubObject(list)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        End Sub

        ''' <summary>
        ''' The handler is a JavaScript string sent to the browser. It calls a client function named
        ''' SelectedIndexChanged with no arguments, so renaming that function means editing this
        ''' string.
        ''' </summary>
        Private Sub __BuildControl__control11(ByVal __ctrl As ListEditClientSideEvents)
            __ctrl.SelectedIndexChanged = "function(s, e) {" & vbCrLf & vbTab & "SelectedIndexChanged();" & vbCrLf & "}"
        End Sub

        ''' <summary>
        ''' TextField and ValueField name the same column, so each item's shown text and its value
        ''' are equal. ClientInstanceName "tixingList" is the name client script uses to reach this
        ''' list box.
        ''' </summary>
        Private Function __BuildControlASPxListBox1() As ASPxListBox
            Dim ctrl As New ASPxListBox()
            ASPxListBox1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxListBox1"
            ctrl.ClientInstanceName = "tixingList"
            ' The data source is found by its ID when the list binds, not when it is built. That
            ' is why ObjectDataSource1 can be created later, in WizardStep1, after this panel.
            ctrl.DataSourceID = "ObjectDataSource1"
            ctrl.Height = New Unit(200.0, UnitType.Pixel)
            ctrl.TextField = "题型"
            ctrl.ValueField = "题型"
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ' Index 0 selects the first row that the data source returns. If the select returns no
            ' rows, nothing is selected.
            ctrl.SelectedIndex = 0
            __BuildControl__control11(ctrl.ClientSideEvents)
            Return ctrl
        End Function

        ''' <summary>
        ''' The list box sits between two resource blocks, at offset 15763 with size 632 and at
        ''' offset 16395 with size 792. The markup around the list box comes from those blocks.
        ''' </summary>
        Private Function __BuildControlPanelContent1() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            PanelContent1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelContent1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15763, 632, False))
            Dim listBox As ASPxListBox = __BuildControlASPxListBox1()
            parser.AddParsedSubObject(listBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16395, 792, False))
            Return ctrl
        End Function

        ''' <summary>
        ''' The round panel shows its body through the PanelCollection, so the content is added
        ''' there, not as a direct child.
        ''' </summary>
        Private Sub __BuildControl__control10(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControlPanelContent1()
            __ctrl.Add(content)
        End Sub

        Private Sub __BuildControl__control12(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        ''' <summary>
        ''' Height and Width are both 100 percent of the container. The PanelCollection content and
        ''' the header style are applied after the size settings.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRoundPanel1"
            ctrl.HeaderText = "第一步"
            ctrl.Height = New Unit(100.0, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Left
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            __BuildControl__control10(ctrl.PanelCollection)
            __BuildControl__control12(ctrl.HeaderStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Reads the "idList" query string field. When a request has no idList field, the literal
        ''' string "39,40,41" is passed instead, unconverted, because Type is String.
        ''' </summary>
        Private Function __BuildControl__control14() As QueryStringParameter
            Dim ctrl As New QueryStringParameter()
            ctrl.DefaultValue = "39,40,41"
            ctrl.Name = "idList"
            ctrl.QueryStringField = "idList"
            ctrl.Type = System.TypeCode.String
            Return ctrl
        End Function

        Private Sub __BuildControl__control13(ByVal __ctrl As ParameterCollection)
            Dim parameter As QueryStringParameter = __BuildControl__control14()
            __ctrl.Add(parameter)
        End Sub

        ''' <summary>
        ''' On each select, the ObjectDataSource resolves Business.ShiTiClass by name and calls
        ''' GetTiXingAndSumCount. The method is matched by its name and by parameter names such as
        ''' idList, so renaming the method or its parameter on either side breaks the list box
        ''' binding.
        ''' </summary>
        Private Function __BuildControlObjectDataSource1() As ObjectDataSource
            Dim ctrl As New ObjectDataSource()
            ObjectDataSource1 = ctrl
            ctrl.ID = "ObjectDataSource1"
            ctrl.SelectMethod = "GetTiXingAndSumCount"
            ctrl.TypeName = "Business.ShiTiClass"
            __BuildControl__control13(ctrl.SelectParameters)
            Return ctrl
        End Function

        ''' <summary>
        ''' No Value is set here. The field carries whatever value it is given through the posted
        ''' form, from one postback to the next.
        ''' </summary>
        Private Function __BuildControlHiddenField_idList() As HiddenField
            Dim ctrl As New HiddenField()
            HiddenField_idList = ctrl
            ctrl.ID = "HiddenField_idList"
            Return ctrl
        End Function

        ''' <summary>
        ''' Child order sets the render order: the round panel first, then a line break, then the
        ''' non-visual data source, then the hidden field.
        ''' </summary>
        Private Function __BuildControlWizardStep1() As WizardStep
            Dim ctrl As New WizardStep()
            WizardStep1 = ctrl
            ctrl.ID = "WizardStep1"
            ctrl.Title = "第一步"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            "))
            Dim dataSource As ObjectDataSource = __BuildControlObjectDataSource1()
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim hidden As HiddenField = __BuildControlHiddenField_idList()
            parser.AddParsedSubObject(hidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The table is built with no rows. Rows added to a Table at run time are not kept in view
        ''' state, so code that fills it must do so again on every request.
        ''' </summary>
        Private Function __BuildControlTable1() As Table
            Dim ctrl As New Table()
            Table1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Table1"
            ctrl.GridLines = GridLines.Both
            ctrl.HorizontalAlign = HorizontalAlign.Center
            Return ctrl
        End Function

        ''' <summary>
        ''' The inline instruction text is followed by Table1, so any rows added to Table1 render
        ''' below that text inside the second panel.
        ''' </summary>
        Private Function __BuildControlPanelContent2() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            PanelContent2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelContent2"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        请花一点时间，来设置一下你的试卷各类型试题的试题数，及其选题方法，<br />" & vbCrLf & "            &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; 以及各类型试题的分数标题，如果准备生成‘答案’卡，那么请设置对应题型<br />" & vbCrLf & "            &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;所需要答题卡类型。"))
            Dim table As Table = __BuildControlTable1()
            parser.AddParsedSubObject(table)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return ctrl
        End Function

        Private Sub __BuildControl__control15(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControlPanelContent2()
            __ctrl.Add(content)
        End Sub

        Private Sub __BuildControl__control16(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        ''' <summary>
        ''' The header text of this panel ends with a full-width colon, unlike the other three
        ''' headers.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel2() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRoundPanel2"
            ctrl.HeaderText = "第二步："
            ctrl.Height = New Unit(100.0, UnitType.Percentage)
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            __BuildControl__control15(ctrl.PanelCollection)
            __BuildControl__control16(ctrl.HeaderStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Same shape as the other steps: leading whitespace, the round panel, then trailing
        ''' whitespace.
        ''' </summary>
        Private Function __BuildControlWizardStep2() As WizardStep
            Dim ctrl As New WizardStep()
            WizardStep2 = ctrl
            ctrl.ID = "WizardStep2"
            ctrl.Title = "第二步"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel2()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        Private Function __BuildControl__control19() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "A4_0幅面"
            item.ValueString = "A4_0幅面"
            Return item
        End Function

        Private Function __BuildControl__control20() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "A4_1幅面"
            item.ValueString = "A4_1幅面"
            Return item
        End Function

        Private Function __BuildControl__control21() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "A3_0幅面"
            item.ValueString = "A3_0幅面"
            Return item
        End Function

        Private Function __BuildControl__control22() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "A3_1幅面"
            item.ValueString = "A3_1幅面"
            Return item
        End Function

        ''' <summary>
        ''' The four paper-size items are added in this order, so index 0 is "A4_0幅面" and index 3 is
        ''' "A3_1幅面".
        ''' </summary>
        Private Sub __BuildControl__control18(ByVal __ctrl As ListEditItemCollection)
            Dim item1 As ListEditItem = __BuildControl__control19()
            __ctrl.Add(item1)
            Dim item2 As ListEditItem = __BuildControl__control20()
            __ctrl.Add(item2)
            Dim item3 As ListEditItem = __BuildControl__control21()
            __ctrl.Add(item3)
            Dim item4 As ListEditItem = __BuildControl__control22()
            __ctrl.Add(item4)
        End Sub

        ''' <summary>
        ''' With SelectedIndex 0 and the items added here, the combo box starts on "A4_0幅面".
        ''' </summary>
        Private Function __BuildControlASPxComboBox_ShiJuanNormal() As ASPxComboBox
            Dim ctrl As New ASPxComboBox()
            ASPxComboBox_ShiJuanNormal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxComboBox_ShiJuanNormal"
            ctrl.SelectedIndex = 0
            __BuildControl__control18(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' The default Text is a real value, not a placeholder, so it is posted back as the title
        ''' unless the user changes it.
        ''' </summary>
        Private Function __BuildControlASPxTextBox_Title() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_Title = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxTextBox_Title"
            ctrl.Width = New Unit(170.0, UnitType.Pixel)
            ctrl.Text = "试题标题"
            Return ctrl
        End Function

        Private Function __BuildControlASPxTextBox_SubTitle() As ASPxTextBox
            Dim ctrl As New ASPxTextBox()
            ASPxTextBox_SubTitle = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxTextBox_SubTitle"
            ctrl.Width = New Unit(170.0, UnitType.Pixel)
            ctrl.Text = "试题子标题"
            Return ctrl
        End Function

        ''' <summary>
        ''' As in every item in this file that sets ValueString, the value equals the shown text.
        ''' Code that reads the selected value therefore gets the label string itself.
        ''' </summary>
        Private Function __BuildControl__control24() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "一、二、三……"
            item.ValueString = "一、二、三……"
            Return item
        End Function

        Private Function __BuildControl__control25() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "<一>、<二>、<三>..."
            item.ValueString = "<一>、<二>、<三>..."
            Return item
        End Function

        Private Function __BuildControl__control26() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "1.2.3.……"
            item.ValueString = "1.2.3.……"
            Return item
        End Function

        Private Function __BuildControl__control27() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "（1）、（2）、（3）……"
            item.ValueString = "（1）、（2）、（3）……"
            Return item
        End Function

        Private Sub __BuildControl__control23(ByVal __ctrl As ListEditItemCollection)
            Dim item1 As ListEditItem = __BuildControl__control24()
            __ctrl.Add(item1)
            Dim item2 As ListEditItem = __BuildControl__control25()
            __ctrl.Add(item2)
            Dim item3 As ListEditItem = __BuildControl__control26()
            __ctrl.Add(item3)
            Dim item4 As ListEditItem = __BuildControl__control27()
            __ctrl.Add(item4)
        End Sub

        ''' <summary>
        ''' SelectedIndex 0 selects the first numbering style added in __BuildControl__control23,
        ''' "一、二、三……".
        ''' </summary>
        Private Function __BuildControlASPxRadioButtonList_Main() As ASPxRadioButtonList
            Dim ctrl As New ASPxRadioButtonList()
            ASPxRadioButtonList_Main = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRadioButtonList_Main"
            ctrl.SelectedIndex = 0
            ctrl.Width = New Unit(200.0, UnitType.Pixel)
            __BuildControl__control23(ctrl.Items)
            Return ctrl
        End Function

        Private Function __BuildControl__control29() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "1、2、3、……"
            item.ValueString = "1、2、3、……"
            Return item
        End Function

        Private Function __BuildControl__control30() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "1.2.3.……"
            Return item
        End Function

        Private Function __BuildControl__control31() As ListEditItem
            Dim item As New ListEditItem()
            item.Text = "（1）、（2）、（3）……"
            item.ValueString = "（1）、（2）、（3）……"
            Return item
        End Function

        ''' <summary>
        ''' Three items are added. Index 0 is "1、2、3、……", index 1 is "1.2.3.……" and index 2 is
        ''' "（1）、（2）、（3）……".
        ''' </summary>
        Private Sub __BuildControl__control28(ByVal __ctrl As ListEditItemCollection)
            Dim item1 As ListEditItem = __BuildControl__control29()
            __ctrl.Add(item1)
            Dim item2 As ListEditItem = __BuildControl__control30()
            __ctrl.Add(item2)
            Dim item3 As ListEditItem = __BuildControl__control31()
            __ctrl.Add(item3)
        End Sub

        ''' <summary>
        ''' SelectedIndex 1 makes the sub list start on its second item, the "1.2.3.……" entry built
        ''' by __BuildControl__control30.
        ''' </summary>
        Private Function __BuildControlASPxRadioButtonList_Sub() As ASPxRadioButtonList
            Dim ctrl As New ASPxRadioButtonList()
            ASPxRadioButtonList_Sub = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRadioButtonList_Sub"
            ctrl.SelectedIndex = 1
            ctrl.Width = New Unit(200.0, UnitType.Pixel)
            __BuildControl__control28(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' The surrounding table markup is split between four resource blocks and two inline
        ''' literals. The inline literal after the main list closes one cell and opens the next, so
        ''' editing any of these pieces must keep the td, tr and table tags balanced.
        ''' </summary>
        Private Function __BuildControlPanelContent3() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            PanelContent3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelContent3"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17187, 580, False))
            Dim comboBox As ASPxComboBox = __BuildControlASPxComboBox_ShiJuanNormal()
            parser.AddParsedSubObject(comboBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17767, 313, False))
            Dim titleBox As ASPxTextBox = __BuildControlASPxTextBox_Title()
            parser.AddParsedSubObject(titleBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18080, 312, False))
            Dim subTitleBox As ASPxTextBox = __BuildControlASPxTextBox_SubTitle()
            parser.AddParsedSubObject(subTitleBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18392, 351, False))
            Dim mainList As ASPxRadioButtonList = __BuildControlASPxRadioButtonList_Main()
            parser.AddParsedSubObject(mainList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;" & vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 362px"" valign=""top"" align=""left"">" & vbCrLf & "                        子编号："))
            Dim subList As ASPxRadioButtonList = __BuildControlASPxRadioButtonList_Sub()
            parser.AddParsedSubObject(subList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Puts PanelContent3 into the third round panel's collection, as the other steps do for
        ''' their content.
        ''' </summary>
        Private Sub __BuildControl__control17(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControlPanelContent3()
            __ctrl.Add(content)
        End Sub

        Private Sub __BuildControl__control32(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        ''' <summary>
        ''' Unlike the first, second and fourth panels, this panel sets no Height, so its height
        ''' follows its content.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel3() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRoundPanel3"
            ctrl.HeaderText = "第三步"
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Left
            __BuildControl__control17(ctrl.PanelCollection)
            __BuildControl__control32(ctrl.HeaderStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Title is assigned before ID here. The order of the two assignments has no effect on the
        ''' step.
        ''' </summary>
        Private Function __BuildControlWizardStep3() As WizardStep
            Dim ctrl As New WizardStep()
            WizardStep3 = ctrl
            ctrl.Title = "第三步"
            ctrl.ID = "WizardStep3"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel3()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' This is the only one of the three output check boxes that starts checked. The answer and
        ''' answer-card boxes start unchecked.
        ''' </summary>
        Private Function __BuildControlASPxCheckBox_ShiJuan() As ASPxCheckBox
            Dim ctrl As New ASPxCheckBox()
            ASPxCheckBox_ShiJuan = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxCheckBox_ShiJuan"
            ctrl.Checked = True
            ctrl.Text = "试卷"
            Return ctrl
        End Function

        Private Function __BuildControlASPxCheckBox_DaAn() As ASPxCheckBox
            Dim ctrl As New ASPxCheckBox()
            ASPxCheckBox_DaAn = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxCheckBox_DaAn"
            ctrl.Text = "对应答案"
            Return ctrl
        End Function

        Private Function __BuildControlASPxCheckBox_DaTiCa() As ASPxCheckBox
            Dim ctrl As New ASPxCheckBox()
            ASPxCheckBox_DaTiCa = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxCheckBox_DaTiCa"
            ctrl.Text = "试卷答题卡"
            Return ctrl
        End Function

        ''' <summary>
        ''' The check boxes are separated by inline line breaks, and a final resource block at
        ''' offset 19639 with size 596 closes the content.
        ''' </summary>
        Private Function __BuildControlPanelContent4() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            PanelContent4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelContent4"
            Dim parser As IParserAccessor = ctrl
            ' The text before the three check boxes comes from the resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18743, 896, False))
            Dim paperBox As ASPxCheckBox = __BuildControlASPxCheckBox_ShiJuan()
            parser.AddParsedSubObject(paperBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <br />" & vbCrLf & "                        "))
            Dim answerBox As ASPxCheckBox = __BuildControlASPxCheckBox_DaAn()
            parser.AddParsedSubObject(answerBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <br />" & vbCrLf & "                        "))
            Dim sheetBox As ASPxCheckBox = __BuildControlASPxCheckBox_DaTiCa()
            parser.AddParsedSubObject(sheetBox)
            ' This closing block is the only one in the page built with the ASCII-only flag set to
            ' True.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19639, 596, True))
            Return ctrl
        End Function

        Private Sub __BuildControl__control33(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = __BuildControlPanelContent4()
            __ctrl.Add(content)
        End Sub

        Private Sub __BuildControl__control34(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        ''' <summary>
        ''' Left alignment is set both on the panel body and, through __BuildControl__control34, on
        ''' the header.
        ''' </summary>
        Private Function __BuildControlASPxRoundPanel4() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRoundPanel4"
            ctrl.HeaderText = "第四步"
            ctrl.Height = New Unit(100.0, UnitType.Percentage)
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Left
            __BuildControl__control33(ctrl.PanelCollection)
            __BuildControl__control34(ctrl.HeaderStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Last step in the collection, so it is the one that shows the Finish button.
        ''' </summary>
        Private Function __BuildControlWizardStep4() As WizardStep
            Dim ctrl As New WizardStep()
            WizardStep4 = ctrl
            ctrl.Title = "第四步"
            ctrl.ID = "WizardStep4"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = __BuildControlASPxRoundPanel4()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The order of the Add calls fixes the step indexes: WizardStep1 is index 0 through
        ''' WizardStep4 at index 3. So the ActiveStepIndex of 0 on Wizard1 opens on WizardStep1.
        ''' </summary>
        Private Sub __BuildControl__control9(ByVal __ctrl As WizardStepCollection)
            Dim step1 As WizardStep = __BuildControlWizardStep1()
            __ctrl.Add(step1)
            Dim step2 As WizardStep = __BuildControlWizardStep2()
            __ctrl.Add(step2)
            Dim step3 As WizardStep = __BuildControlWizardStep3()
            __ctrl.Add(step3)
            Dim step4 As WizardStep = __BuildControlWizardStep4()
            __ctrl.Add(step4)
        End Sub

        ''' <summary>
        ''' Centres the step area both horizontally and vertically inside the fixed 550 by 300 pixel
        ''' wizard.
        ''' </summary>
        Private Sub __BuildControl__control35(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.VerticalAlign = VerticalAlign.Middle
        End Sub

        ''' <summary>
        ''' The sidebar template is assigned, but DisplaySideBar is False, so the steps are moved
        ''' only by the Next and Finish buttons and their handlers.
        ''' </summary>
        Private Function __BuildControlWizard1() As Wizard
            Dim ctrl As New Wizard()
            Wizard1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.SideBarTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
            ctrl.ID = "Wizard1"
            ctrl.ActiveStepIndex = 0
            ctrl.Height = New Unit(300.0, UnitType.Pixel)
            ctrl.Width = New Unit(550.0, UnitType.Pixel)
            ctrl.DisplaySideBar = False
            __BuildControl__control9(ctrl.WizardSteps)
            __BuildControl__control35(ctrl.StepStyle)
            ' Both handlers are inherited from the base class. NextButtonClick fires when the user
            ' leaves a step with Next, and FinishButtonClick fires on the last step.
            AddHandler ctrl.FinishButtonClick, AddressOf Me.Wizard1_FinishButtonClick
            AddHandler ctrl.NextButtonClick, AddressOf Me.Wizard1_NextButtonClick
            Return ctrl
        End Function

        ''' <summary>
        ''' The whole Wizard sits inside this server form, wrapped in a centred div, so its
        ''' postbacks submit every step's editors.
        ''' </summary>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div style=""text-align:center;"">" & vbCrLf & "    "))
            Dim wizard As Wizard = __BuildControlWizard1()
            parser.AddParsedSubObject(wizard)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The page Theme is set before InitializeCulture and before any child is built. The body
        ''' background points into App_Themes/Glass, so it depends on that theme folder's contents.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As createshijuan_aspx)
            __ctrl.Theme = "Glass"
            InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' The doctype and the opening html tag are plain literals. Only head and form are
            ' server controls at this level.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""background-image: url(App_Themes/Glass/Web/rpContentBack.gif); background-repeat: repeat-x;"">" & vbCrLf & "    "))
            Dim form As HtmlForm = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf & "    " & vbCrLf & vbCrLf & "    " & vbCrLf))
        End Sub

        ''' <summary>
        ''' The order matters. The resource pointer must be set before __BuildControlTree, because
        ''' the resource-based literals read from it. The dependencies and input validation are
        ''' attached after the tree exists.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput marks the request's form, query string and cookie collections so that
            ' they are checked for markup when they are read.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant, not a value computed from the class's members.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -324626590
        End Function

        ''' <summary>
        ''' Adds nothing of its own. The whole page lifecycle, including FrameworkInitialize, runs
        ''' inside the base ProcessRequest.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
