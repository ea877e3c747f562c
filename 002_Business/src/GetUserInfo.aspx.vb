Imports Business
Imports ShiTiBLL.Business

Partial Public Class user_GetUserInfo
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Response.Clear()

        ' Request("name") looks in the query string, form, cookies and server variables, in that
        ' order. An empty or missing name skips the lookup, so only an empty body is sent.
        If Not String.IsNullOrEmpty(Request("name")) Then

            ' The result of UserInfoClass.GetUserInfo is written as plain text. Server.UrlDecode
            ' is applied to a value the framework has already decoded once, so "a%2541" arrives as
            ' "a%41" and becomes "aA".
            Response.Write(UserInfoClass.GetUserInfo(Server.UrlDecode(Request("name"))).ToString())

        End If


        ' Ending here means the page markup built by the derived class is never sent after the
        ' text.
        Response.End()

    End Sub
End Class

Namespace Global.ASP
    ''' <summary>
    ''' Page type served for ~/user/GetUserInfo.aspx. It builds the same empty XHTML tree as GetDoc,
    ''' but it also loads a shared string resource and caches output per name.
    ''' </summary>
    Public Class user_getuserinfo_aspx
        Inherits user_GetUserInfo

        Private Shared pageInitialized As Boolean
        ''' <summary>
        ''' Read once in the constructor, then attached to each instance in FrameworkInitialize
        ''' before the control tree is built.
        ''' </summary>
        Private Shared pageStringResource As Object
        Private Shared pageFileDependencies As Object
        Private Shared outputCacheSettings As System.Web.UI.OutputCacheParameters

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/user/GetUserInfo.aspx"
            If Not pageInitialized Then
                ' Loaded inside the same once-only block as the dependencies, so every later
                ' instance shares the first result.
                pageStringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/user/GetUserInfo.aspx"
                dependencies(1) = "~/user/GetUserInfo.aspx.vb"
                pageFileDependencies = GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
            If outputCacheSettings Is Nothing Then
                Dim cacheSettings As New System.Web.UI.OutputCacheParameters()
                ' Output is cached for 60 seconds per distinct name value. Repeating a name within
                ' that minute returns the cached text, even if the stored user info has changed in
                ' the meantime.
                cacheSettings.Duration = 60
                cacheSettings.VaryByParam = "name"
                outputCacheSettings = cacheSettings
            End If
        End Sub

        Private Function BuildControlTitle() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Dim parser As System.Web.UI.IParserAccessor = title
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("无标题页"))
            Return title
        End Function

        Private Function BuildControlHead() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = BuildControlTitle()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        Private Function BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Adds the doctype, the head with its title, and a body holding form1. The form is also
        ''' stored in the form1 field so page code can reach it.
        ''' </summary>
        Private Sub BuildControlTree(ByVal pageControl As user_getuserinfo_aspx)
            InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = pageControl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As System.Web.UI.HtmlControls.HtmlHead = BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As System.Web.UI.HtmlControls.HtmlForm = BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer has to be set before BuildControlTree runs, so that controls
            ' built from the resource can read it.
            Me.SetStringResourcePointer(pageStringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(pageFileDependencies)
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
