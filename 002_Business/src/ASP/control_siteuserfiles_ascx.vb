' Renders a hot-resources heading and then a repeater of the ten most downloaded files, each as a
' download link with its count. BuildControlTree adds the heading, the repeater and a
' SqlDataSource. The repeater names that source through DataSourceID, so the query runs when the
' repeater binds. The header template comes from the shared string resource, and each item is one
' data-bound literal filled in by DataBindItemLiteral.
Imports Business
Imports System.Globalization
Imports System.Web.Compilation
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class control_siteuserfiles_ascx
        Inherits Control_SiteUserFiles

        ''' <summary>
        ''' Set on the first construction, so all instances share one string resource read.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/SiteUserFiles.ascx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                initialized = True
            End If
        End Sub

        Private Sub BuildHeaderTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            ' The header markup comes from the string resource set in FrameworkInitialize, not
            ' from an inline string.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27800, 358, False))
        End Sub

        Private Function BuildItemLiteral() As DataBoundLiteralControl
            ' Four static pieces and three bound values render in turn: static 0, value 0, static
            ' 1, value 1, and so on through static 3.
            Dim literal As New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            ' This piece ends inside the href, so value 0, the file ID, becomes the download
            ' page's id query value.
            literal.SetStaticString(0, vbCrLf & "            <table style=""border-right: activeborder 1px dotted; border-top: activeborder 1px dotted; border-left: activeborder 1px dotted; border-bottom: activeborder 1px dotted;"">" & vbCrLf & "            <tr>" & vbCrLf & "                <td width=""70%""><a href=""./user/downloadfiles.aspx?id=")
            literal.SetStaticString(1, """>")
            literal.SetStaticString(2, "</a></td>" & vbCrLf & "                <td width=""110px"">")
            literal.SetStaticString(3, "</td>" & vbCrLf & "             </tr>" & vbCrLf & "            </table>" & vbCrLf & "            ")
            AddHandler literal.DataBinding, AddressOf DataBindItemLiteral
            Return literal
        End Function

        ''' <summary>
        ''' Runs once per repeater item, and Eval reads columns from that item's row. For ID 7, file
        ''' name a&amp;b.doc and 12 downloads, the literal renders a link to
        ''' ./user/downloadfiles.aspx?id=7 with the text a&amp;amp;b.doc, then 12.
        ''' </summary>
        Public Sub DataBindItemLiteral(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            literal.SetDataBoundString(0, Convert.ToString(Me.Eval("ID"), CultureInfo.CurrentCulture))
            ' The file name is HTML-encoded, so characters such as & or < show as text and not as
            ' markup.
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Me.Eval("文件名"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(2, Convert.ToString(Me.Eval("下载次数"), CultureInfo.CurrentCulture))
        End Sub

        Private Sub BuildItemTemplate(ByVal container As Control)
            Dim literal As DataBoundLiteralControl = BuildItemLiteral()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(literal)
        End Sub

        Private Function BuildRepeater1() As Repeater
            Dim fileRepeater As New Repeater()
            Repeater1 = fileRepeater
            ' The repeater builds its templates from these methods each time it creates the header
            ' or an item.
            fileRepeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildHeaderTemplate))
            fileRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildItemTemplate))
            fileRepeater.ID = "Repeater1"
            fileRepeater.DataSourceID = "SqlDataSource_File"
            Return fileRepeater
        End Function

        Private Function BuildSqlDataSourceFile() As SqlDataSource
            Dim fileSource As New SqlDataSource()
            SqlDataSource_File = fileSource
            fileSource.ID = "SqlDataSource_File"
            ' The selected column names must match the names Eval reads in DataBindItemLiteral.
            fileSource.SelectCommand = "SELECT TOP (10) ID, 文件名, 下载次数 FROM [file] ORDER BY 下载次数 DESC"
            fileSource.CacheExpirationPolicy = DataSourceCacheExpiry.Sliding
            ' DataReader mode reads rows forward-only and does not fill a DataSet.
            fileSource.DataSourceMode = SqlDataSourceMode.DataReader
            fileSource.SqlCacheDependency = "shiti:file"
            ' The connection string is looked up by name in the application's configuration each
            ' time the control is built.
            fileSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
            Return fileSource
        End Function

        Private Sub BuildControlTree(ByVal ctrl As control_siteuserfiles_ascx)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <h2 align=""left""><img src=""./img/png/16/down.png"" border=""0"" />&nbsp;热门资源</h2>" & vbCrLf))
            Dim fileRepeater As Repeater = BuildRepeater1()
            parser.AddParsedSubObject(fileRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim fileSource As SqlDataSource = BuildSqlDataSourceFile()
            parser.AddParsedSubObject(fileSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Set before the tree is built, so the repeater's header template can read the
            ' resource.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
        End Sub
    End Class
End Namespace
