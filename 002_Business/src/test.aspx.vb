' Shows the server's current time in a label on a page whose output is cached for 60 seconds. The
' test_aspx class builds the tree and stores the label in Label1, so Page_Load can write the long
' time string into it. A response served from the cache shows the time captured when that cache
' entry was filled, up to 60 seconds old.
Imports Business
Public Class test
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' ToLongTimeString formats the server's local time with the current culture. The text becomes
    ''' part of the cached output, so it does not change on cached hits.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Label1.Text = DateTime.Now.ToLongTimeString
    End Sub

End Class

Namespace Global.ASP
    Public Class test_aspx
        Inherits Business.test

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object
        ''' <summary>
        ''' Shared across instances and created once; FrameworkInitialize passes it to
        ''' InitOutputCache on every request.
        ''' </summary>
        Private Shared outputCacheSettings As System.Web.UI.OutputCacheParameters

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/test.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/test.aspx"
                dependencies(1) = "~/test.aspx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            If outputCacheSettings Is Nothing Then
                Dim settings As New System.Web.UI.OutputCacheParameters()
                settings.Duration = 60
                ' VaryByParam is left as Nothing, so no parameter list is given to vary the cache
                ' by.
                settings.VaryByParam = Nothing
                outputCacheSettings = settings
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
        ''' Stored in Label1 before being returned, so Page_Load can replace the placeholder text;
        ''' ApplyStyleSheetSkin runs before ID and Text, so those explicit values override any
        ''' stylesheet skin.
        ''' </summary>
        Private Function BuildLabel1() As System.Web.UI.WebControls.Label
            Dim lbl As New System.Web.UI.WebControls.Label()
            Label1 = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "Label1"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "       "))
            Dim lbl As System.Web.UI.WebControls.Label = BuildLabel1()
            parser.AddParsedSubObject(lbl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' The Glass theme is set before any children exist and before PreInit, the latest point at
        ''' which a page theme may be assigned.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As test_aspx)
            ctrl.Theme = "Glass"
            InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As System.Web.UI.HtmlControls.HtmlHead = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    " & vbCrLf & vbCrLf & "    "))
            Dim form As System.Web.UI.HtmlControls.HtmlForm = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The output cache is initialised after the tree and dependencies and before request
        ''' validation, in the same order as the other pages plus the cache step.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            InitOutputCache(outputCacheSettings)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 811019769
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
