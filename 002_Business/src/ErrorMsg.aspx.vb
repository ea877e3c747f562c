' Defines an error page whose server code leaves its content unchanged, and a page class that
' builds the whole control tree in code: an HTML shell, a head with a title, and a form holding a
' rounded panel whose inner table carries a caption label and a message label. The constructor
' fills shared state once per type. For each request, FrameworkInitialize then attaches that
' state, builds the tree top-down through the Build functions, registers file dependencies and
' switches on request validation. Each Build function creates one control, stores it in the page's
' field where one exists, sets its properties and nests its children before returning it.
Imports Business
Partial Public Class ErrorMsg
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Leaves every control as built, so both labels render the fixed text from BuildLabel1 and
    ''' BuildLabelMsg. Code here runs after FrameworkInitialize, so ASPxLabel1 and ASPxLabel_msg are
    ''' already assigned by then.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class

Namespace Global.ASP
    ''' <summary>
    ''' Serves ~/ErrorMsg.aspx by inheriting Business.ErrorMsg, so the controls it builds are stored
    ''' in fields that the base class's code can read.
    ''' </summary>
    Public Class errormsg_aspx
        Inherits Business.ErrorMsg

        ''' <summary>
        ''' Shared across every instance; the first constructor sets it True, so later instances
        ''' skip reloading the string resource and the dependency list.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        ''' <summary>
        ''' The setup inside the If runs only for the first instance, and later constructions reuse
        ''' stringResource and fileDependencies. The virtual path is set on every instance.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/ErrorMsg.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) creates two slots, indices 0 and 1: one for the markup file
                ' and one for the code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/ErrorMsg.aspx"
                dependencies(1) = "~/ErrorMsg.aspx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        Private Function BuildTitle() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Dim parser As System.Web.UI.IParserAccessor = title
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("无标题页"))
            Return title
        End Function

        Private Function BuildHead() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = BuildTitle()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        ''' <summary>
        ''' ApplyStyleSheetSkin runs before ID and Text are set, so those explicit assignments
        ''' override any value the stylesheet skin supplies. Assigning ASPxLabel1 first exposes the
        ''' control to the page's code while the label itself is returned for the caller to insert.
        ''' </summary>
        Private Function BuildLabel1() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim lbl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            ASPxLabel1 = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "ASPxLabel1"
            lbl.Text = "出错内容："
            ' The wfdid attribute is added only when the page passes the __designer device filter;
            ' when the test fails, the label renders without it.
            If Me.TestDeviceFilter("__designer") Then
                DirectCast(lbl, System.Web.UI.IAttributeAccessor).SetAttribute("wfdid", "w9")
            End If
            Return lbl
        End Function

        Private Function BuildLabelMsg() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim lbl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            ' Stored in ASPxLabel_msg so the page's code can replace this placeholder text;
            ' Page_Load does not replace it, so it always shows.
            ASPxLabel_msg = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "ASPxLabel_msg"
            lbl.Text = "出错信息！"
            If Me.TestDeviceFilter("__designer") Then
                DirectCast(lbl, System.Web.UI.IAttributeAccessor).SetAttribute("wfdid", "w10")
            End If
            Return lbl
        End Function

        Private Function BuildPanel1() As System.Web.UI.WebControls.Panel
            Dim panel As New System.Web.UI.WebControls.Panel()
            Panel1 = panel
            panel.ApplyStyleSheetSkin(Me)
            ' Width 100% makes the panel as wide as its container, the 493-pixel round panel,
            ' while the height is a fixed 50 pixels.
            panel.Width = New System.Web.UI.WebControls.Unit(100.0, System.Web.UI.WebControls.UnitType.Percentage)
            panel.Height = New System.Web.UI.WebControls.Unit(50.0, System.Web.UI.WebControls.UnitType.Pixel)
            panel.ID = "Panel1"
            If Me.TestDeviceFilter("__designer") Then
                DirectCast(panel, System.Web.UI.IAttributeAccessor).SetAttribute("wfdid", "w8")
            End If
            Dim parser As System.Web.UI.IParserAccessor = panel
            ' The table is split into literal fragments so the two labels sit between them. The
            ' caption label lands in the 91-pixel first cell of the second row, and the message
            ' label lands in the middle cell. Changing one fragment without its partner breaks the
            ' table's nesting.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<TABLE width=""100%""><TBODY><TR><TD style=""WIDTH: 91px""></TD><TD></TD><TD></TD></TR><TR><TD style=""WIDTH: 91px"">"))
            Dim titleLabel As DevExpress.Web.ASPxEditors.ASPxLabel = BuildLabel1()
            parser.AddParsedSubObject(titleLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</TD><TD>"))
            Dim msgLabel As DevExpress.Web.ASPxEditors.ASPxLabel = BuildLabelMsg()
            parser.AddParsedSubObject(msgLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</TD><TD></TD></TR><TR><TD style=""WIDTH: 91px""></TD><TD></TD><TD></TD></TR></TBODY></TABLE>"))
            Return panel
        End Function

        Private Function BuildPanelContent() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim content As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            content.ApplyStyleSheetSkin(Me)
            Dim panel As System.Web.UI.WebControls.Panel = BuildPanel1()
            Dim parser As System.Web.UI.IParserAccessor = content
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " "))
            Return content
        End Function

        ''' <summary>
        ''' PanelCollection.Add attaches the built content to the round panel; BuildRoundPanel1
        ''' passes its own collection, so the table appears inside the panel body.
        ''' </summary>
        Private Sub BuildPanelCollection(ByVal panels As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = BuildPanelContent()
            panels.Add(content)
        End Sub

        Private Function BuildRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim panel As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel1 = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "ASPxRoundPanel1"
            panel.HeaderText = "出错了！"
            panel.Width = New System.Web.UI.WebControls.Unit(493.0, System.Web.UI.WebControls.UnitType.Pixel)
            BuildPanelCollection(panel.PanelCollection)
            Return panel
        End Function

        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = BuildRoundPanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Theme is assigned here because a page theme can be set no later than PreInit, and
        ''' FrameworkInitialize runs before that. Children are added in document order: doctype and
        ''' html opening, head, body opening, form, then the closing tags.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As errormsg_aspx)
            ctrl.Title = "错误页"
            ctrl.Theme = "Glass"
            InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As System.Web.UI.HtmlControls.HtmlHead = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As System.Web.UI.HtmlControls.HtmlForm = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters: the string resource pointer is set before the tree is built, and
        ''' dependencies are added after it. ValidateInput comes last, so request values read later,
        ''' in Page_Load or by controls, are checked for markup-like content.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -1759152726
        End Function

        ''' <summary>
        ''' Only delegates to the base page, which runs the full page lifecycle for the request.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
