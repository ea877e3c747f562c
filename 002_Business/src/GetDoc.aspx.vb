Imports Business
Imports System.Data.SqlClient
Imports System.Web.Hosting
Imports System.Configuration

Partial Public Class user_GetDoc
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Clear()
        '需要下载的文档的id
        Dim id As Integer = Convert.ToInt32(Request("id"))
        ' A missing id has already become 0 at this point, because Convert.ToInt32 returns 0 for a
        ' null string. Such a request matches no row and writes nothing. Unlike id, flage has to
        ' be present.
        Dim curFlage As String = Request("flage")

        ' An absent or empty flage stops the request with an exception before any database work is
        ' done.
        If String.IsNullOrEmpty(curFlage) Then
            Throw New Exception("非法获取文档！")
        End If

        ' Any flage other than exactly "answer" reads column 问题. The comparison is case-sensitive,
        ' so flage=ask and flage=Answer both read 问题.
        Dim columnName As String = "问题"

        If curFlage = "answer" Then
            columnName = "答案"
        End If

        '用Connection对象进行连接
        Try

            ' 创建并打开数据库连接
            Dim sqlConn As New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ConnectionString)
            '用DataReader读取文件
            Dim sqlCmd As New SqlCommand("Select " & columnName & " from shiti where ID=" + id.ToString(), sqlConn)
            sqlConn.Open()
            Dim dataReader As SqlDataReader = sqlCmd.ExecuteReader()
            ' Only the first row is read. If no row matches, or the column is NULL, nothing is
            ' written and the response body is empty.
            If dataReader.Read() AndAlso Not dataReader.IsDBNull(0) Then
                '读取BLOB数据
                Dim dataBits() As Byte = CType(dataReader.GetValue(0), Byte())
                ' The column value is cast straight to a byte array, so the chosen column must
                ' hold binary data. The bytes go out unchanged, and no content type is set here.
                Response.BinaryWrite(dataBits)
            End If

            '关闭Connection对象
            sqlConn.Close()
        Catch ex As Exception
            ' A database failure propagates out of Page_Load, so Response.End below is not reached
            ' on that path.
            Throw ex
        End Try

        ' Ending the response right after the bytes keeps the HTML tree built by the derived page
        ' class from being rendered after them.
        Response.End()
    End Sub

End Class

Namespace Global.ASP
    ''' <summary>
    ''' Page type served for ~/user/GetDoc.aspx. Its constructor fills shared state once.
    ''' FrameworkInitialize then builds a minimal XHTML tree, registers the file dependencies and
    ''' applies the output cache settings before Page_Load streams the document.
    ''' </summary>
    Public Class user_getdoc_aspx
        Inherits user_GetDoc

        Private Shared pageInitialized As Boolean
        Private Shared pageFileDependencies As Object
        Private Shared outputCacheSettings As System.Web.UI.OutputCacheParameters

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/user/GetDoc.aspx"
            ' The shared flag means the dependency list is wrapped on the first construction only,
            ' and every later instance reuses it.
            If Not pageInitialized Then
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/user/GetDoc.aspx"
                dependencies(1) = "~/user/GetDoc.aspx.vb"
                pageFileDependencies = GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
            If outputCacheSettings Is Nothing Then
                Dim cacheSettings As New System.Web.UI.OutputCacheParameters()
                ' Responses are cached for 60 seconds per distinct id and flage pair. If
                ' ReWriteShiti replaces the same column within that minute, GetDoc can still serve
                ' the old bytes.
                cacheSettings.Duration = 60
                cacheSettings.VaryByParam = "id;flage"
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
        ''' Builds the doctype and the html element, a head whose title is 无标题页, and a body holding
        ''' only form1 with an empty div. Page_Load ends the response before any of this renders.
        ''' </summary>
        Private Sub BuildControlTree(ByVal pageControl As user_getdoc_aspx)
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

        ''' <summary>
        ''' The order matters here: the control tree exists before the dependencies and the cache
        ''' are registered, and ValidateInput is switched on before Page_Load reads the request.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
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
