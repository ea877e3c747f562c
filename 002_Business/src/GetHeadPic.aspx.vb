' Returns a user's stored picture as a JPEG image response, looked up either by id or by
' URL-decoded name, and ends the response before any page markup is rendered. Page_Load chooses
' the lookup and passes the bytes to WriteBinaryImage. That method re-encodes the bytes or, when
' none come back, sends an empty image/gif response. The getheadpic_aspx class builds a near-empty
' HTML form, registers dependencies and caches output for 60 seconds per id and name value, so
' repeated requests for the same picture can be served from the cache.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System

Partial Public Class GetHeadPic
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' id is checked first and wins: a request carrying both, such as ?id=7&name=x, looks up by
        ' id with the True flag and exits without reading name.
        If Not String.IsNullOrEmpty(Request("id")) Then

            Dim img As Byte() = UserInfoClass.GetUserImage(Request("id"), True)

            WriteBinaryImage(img)

            Exit Sub

        End If

        ' Reached only without an id. The name is URL-decoded once more on top of the decoding
        ' Request already applied, so %2541 arrives as %41 and is looked up as A. With neither
        ' parameter nothing is written, and the page renders its empty form.
        If Not String.IsNullOrEmpty(Request("name")) Then

            Dim img As Byte() = UserInfoClass.GetUserImage(Server.UrlDecode(Request("name")), False)

            WriteBinaryImage(img)

        End If


    End Sub

    Private Sub WriteBinaryImage(ByVal image As Byte())

        ' A Nothing result yields an image/gif content type with no body. Non-null bytes are
        ' decoded and saved again as JPEG, so the output is JPEG whatever format was stored. Bytes
        ' that are not a readable image, including an empty array, make FromStream throw.
        If Not image Is Nothing Then
            Response.ContentType = "image/jpeg"
            ' The MemoryStream must stay open for as long as the bitmap exists, as GDI+ requires,
            ' and the nested Using disposes the bitmap before the stream.
            Using ms As New System.IO.MemoryStream(image)
                Using bitmap As System.Drawing.Bitmap = System.Drawing.Image.FromStream(ms)
                    bitmap.Save(Me.Response.OutputStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using
            End Using
        Else
            Response.ContentType = "image/gif"
        End If

        ' Response.End stops the request here, so the control tree built by getheadpic_aspx is
        ' never rendered after the image bytes.
        Response.End()
    End Sub


End Class

Namespace Global.ASP
    Public Class getheadpic_aspx
        Inherits Business.GetHeadPic

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object
        ''' <summary>
        ''' Shared output cache parameters, created once by the first constructor and handed to
        ''' InitOutputCache on every request.
        ''' </summary>
        Private Shared outputCacheSettings As System.Web.UI.OutputCacheParameters

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/GetHeadPic.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/GetHeadPic.aspx"
                dependencies(1) = "~/GetHeadPic.aspx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            If outputCacheSettings Is Nothing Then
                Dim settings As New System.Web.UI.OutputCacheParameters()
                ' Cached responses last 60 seconds, with one entry per distinct combination of id
                ' and name; for example, ?id=7 and ?id=8 are cached separately.
                settings.Duration = 60
                settings.VaryByParam = "id;name"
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

        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        Private Sub BuildControlTree(ByVal ctrl As getheadpic_aspx)
            InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As System.Web.UI.HtmlControls.HtmlHead = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As System.Web.UI.HtmlControls.HtmlForm = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Output caching is set up after the tree and dependencies, and before request
            ' validation is switched on.
            InitOutputCache(outputCacheSettings)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 783430533
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
