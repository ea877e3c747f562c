' Shows a message page whose header and body text come from the title and errormsg request values.
' When those are absent it falls back to the server's last recorded exception and then to built-in
' defaults. The message_aspx class builds the tree: a centred form holding a rounded panel with a
' header image and a table that places an alert image beside ASPxLabel1. FrameworkInitialize
' builds the tree before Page_Load runs, so Page_Load can set ASPxRoundPanel1 and ASPxLabel1
' directly. Request validation is switched on at the end of FrameworkInitialize, so title and
' errormsg are checked when Page_Load reads them.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class Message
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Text is resolved in priority order: errormsg from the request, then GetErrorMsg, then the
    ''' label's built-in text. For example, ?title=Oops with no errormsg and no last error sets the
    ''' header to Oops and leaves the label at its default; with no title, the header uses the local
    ''' default.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim errorTitle As String = "出错了"
        Dim errormsg As String = String.Empty
        '获取错误标题
        If Not String.IsNullOrEmpty(Request("title")) Then
            errorTitle = Request("title")
        End If

        '获取错误信息
        If Not String.IsNullOrEmpty(Request("errormsg")) Then
            errormsg = Request("errormsg")
        End If

        ' EncodeHtml is turned on before any request text is assigned, so a value like <b>x</b>
        ' renders as literal characters rather than markup.
        ASPxRoundPanel1.EncodeHtml = True
        ASPxLabel1.EncodeHtml = True
        ASPxRoundPanel1.HeaderText = errorTitle
        If String.IsNullOrEmpty(errormsg) Then
            errormsg = GetErrorMsg()
        End If

        ' When both sources are empty, the label keeps the text given in BuildLabel1 instead of
        ' becoming blank.
        If Not String.IsNullOrEmpty(errormsg) Then
            ASPxLabel1.Text = errormsg
        End If

    End Sub

    ''' <summary>
    ''' Returns the message of the exception the server last recorded, or an empty string when there
    ''' is none, as on a direct request with no preceding error.
    ''' </summary>
    Private Function GetErrorMsg() As String
        Dim err As Exception = Server.GetLastError()
        Dim msg As String
        If Not err Is Nothing Then
            msg = err.Message
        Else
            msg = String.Empty
        End If
        Return msg
    End Function

End Class

Namespace Global.ASP
    Public Class message_aspx
        Inherits Business.Message

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Message.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/Message.aspx"
                dependencies(1) = "~/Message.aspx.vb"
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
        ''' Stored in ASPxLabel1 so Page_Load can overwrite this default text, which remains when no
        ''' message is found.
        ''' </summary>
        Private Function BuildLabel1() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim lbl As New DevExpress.Web.ASPxEditors.ASPxLabel()
            ASPxLabel1 = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "ASPxLabel1"
            lbl.Text = "错误未知！"
            Return lbl
        End Function

        Private Function BuildPanelContent() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim content As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            content.ApplyStyleSheetSkin(Me)
            Dim parser As System.Web.UI.IParserAccessor = content
            ' This img src is raw markup, so img/alert.png resolves relative to the page's URL,
            ' unlike the header image set through the control. The literal opens the table and the
            ' cell that the label fills, and the next literal closes them.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<TABLE style=""WIDTH: 349px""><TBODY><TR><TD style=""WIDTH: 83px""></TD><TD></TD><TD></TD></TR><TR><TD style=""WIDTH: 83px; HEIGHT: 59px""><IMG src=""img/alert.png"" /></TD><TD style=""HEIGHT: 59px"" colSpan=2>"))
            Dim lbl As DevExpress.Web.ASPxEditors.ASPxLabel = BuildLabel1()
            parser.AddParsedSubObject(lbl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & " </TD></TR><TR><TD style=""WIDTH: 83px""></TD><TD></TD><TD></TD></TR></TBODY></TABLE>"))
            Return content
        End Function

        Private Sub BuildPanelCollection(ByVal panels As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = BuildPanelContent()
            panels.Add(content)
        End Sub

        ''' <summary>
        ''' Sets the round panel's header image URL; BuildRoundPanel1 passes its HeaderImage
        ''' property.
        ''' </summary>
        Private Sub BuildHeaderImage(ByVal image As DevExpress.Web.ASPxClasses.ImageProperties)
            image.Url = "~/img/info.png"
        End Sub

        ''' <summary>
        ''' Assigning ASPxRoundPanel1 lets Page_Load replace HeaderText. The fixed header set here
        ''' never reaches the output, because Page_Load always assigns a header.
        ''' </summary>
        Private Function BuildRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim panel As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel1 = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "ASPxRoundPanel1"
            panel.Height = New System.Web.UI.WebControls.Unit(132.0, System.Web.UI.WebControls.UnitType.Pixel)
            panel.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
            panel.Width = New System.Web.UI.WebControls.Unit(387.0, System.Web.UI.WebControls.UnitType.Pixel)
            panel.HeaderText = "出错了！"
            BuildPanelCollection(panel.PanelCollection)
            BuildHeaderImage(panel.HeaderImage)
            Return panel
        End Function

        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The centred div, preceded by three line breaks, places the round panel centred below
            ' some spacing; the closing literal adds three more breaks after it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div style="" text-align:center"">" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "        "))
            Dim panel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = BuildRoundPanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "       <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br /> " & vbCrLf & "    " & vbCrLf & "  " & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Theme and Title are set before any children are added; the theme must be set no later
        ''' than PreInit, and FrameworkInitialize runs before it.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As message_aspx)
            ctrl.Theme = "Glass"
            ctrl.Title = "信息页"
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
        ''' Builds the tree before Page_Load and turns request validation on last, so the title and
        ''' errormsg values read in Page_Load pass through validation.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -652137738
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
