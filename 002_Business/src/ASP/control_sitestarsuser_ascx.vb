Imports Business
Imports System.Globalization
Imports System.Web.Compilation
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Page class for SiteStarsUser.ascx that builds the markup's control tree in code on top of
    ''' the code-behind class.
    ''' </summary>
    Public Class control_sitestarsuser_ascx
        Inherits Control_SiteStarsUser

        ''' <summary>
        ''' Sets the path the control reports for itself, so app-relative URLs inside it resolve
        ''' from the Control folder.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/SiteStarsUser.ascx"
        End Sub

        ''' <summary>
        ''' The control has five static segments and four bound slots, rendered alternately: static
        ''' 0, ID, static 1, name, static 2, sex, static 3, job, static 4. Static 4 stops inside the
        ''' open 试题数 cell, so this literal must be followed by the count literal that fills that
        ''' cell.
        ''' </summary>
        Private Function BuildItemLiteral() As DataBoundLiteralControl
            ' Static segments interleave with the bound photo id, name, sex and job.
            Dim literal As New DataBoundLiteralControl(5, 4)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "               <TABLE width=""100%"">" & vbCrLf & "               <TR>" & vbCrLf & "                <TD style=""WIDTH: 12px"" rowSpan=5><IMG alt="""" src='GetHeadPic.aspx?id=")
            literal.SetStaticString(1, "' width=""100""  /></TD>" & vbCrLf & "                <TD style=""WIDTH: 50px"">姓名:</TD>" & vbCrLf & "                <TD style=""WIDTH: 61px"">")
            literal.SetStaticString(2, "</TD>" & vbCrLf & "              </TR>" & vbCrLf & "              <TR>" & vbCrLf & "                <TD style=""WIDTH: 50px"">性别:</TD>" & vbCrLf & "                <TD style=""WIDTH: 61px"">")
            literal.SetStaticString(3, "</TD>" & vbCrLf & "              </TR>" & vbCrLf & "              <TR>" & vbCrLf & "                <TD style=""WIDTH: 50px"">职务:</TD>" & vbCrLf & "                <TD style=""WIDTH: 61px"">")
            literal.SetStaticString(4, "</TD>" & vbCrLf & "                </TR>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 50px"">" & vbCrLf & "                            试题数:</td>" & vbCrLf & "                        <td style=""width: 61px"">" & vbCrLf & "                            ")
            ' The bound slots stay empty until the repeater item is data bound and this handler
            ' runs.
            AddHandler literal.DataBinding, AddressOf DataBindItemLiteral
            Return literal
        End Function

        ''' <summary>
        ''' Runs once per repeater item. The item is found through the literal's BindingContainer.
        ''' The ID is written without encoding into the image URL, while name, sex and job pass
        ''' through HtmlEncode. A DBNull column becomes an empty string through Convert.ToString.
        ''' </summary>
        Public Sub DataBindItemLiteral(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(Container.DataItem, "ID"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(Server.HtmlEncode(Convert.ToString(Eval("姓名"))), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, Convert.ToString(Server.HtmlEncode(Convert.ToString(Eval("性别"))), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(3, Convert.ToString(Server.HtmlEncode(Convert.ToString(Eval("职务"))), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Each call builds a separately named Literal. On binding, its text is the given column
        ''' formatted with {0:D}. With this overload of Eval, a null or DBNull value yields empty
        ''' text. The D format needs an integral value, so a value of 12 renders as "12".
        ''' </summary>
        Private Function BuildCountLiteral(ByVal id As String, ByVal field As String) As Literal
            Dim countLiteral As New Literal()
            countLiteral.ID = id
            ' The lambda captures field, so Literal1 and Literal2 each read their own column.
            AddHandler countLiteral.DataBinding, Sub(sender As Object, e As EventArgs) CType(sender, Literal).Text = Convert.ToString(Me.Eval(field, "{0:D}"), CultureInfo.CurrentCulture)
            Return countLiteral
        End Function

        ''' <summary>
        ''' The template is run once for each repeater item. The order of additions fixes the
        ''' layout: the item literal ends in the 试题数 cell, Literal1 fills it, static text closes
        ''' that row and opens the 文件数 cell, and Literal2 fills that cell before the table closes.
        ''' </summary>
        Private Sub BuildItemTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(BuildItemLiteral())
            parser.AddParsedSubObject(BuildCountLiteral("Literal1", "添加试题数"))
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 50px"">" & vbCrLf & "                            文件数:" & vbCrLf & "                        </td>" & vbCrLf & "                        <td style=""width: 61px"">" & vbCrLf & "                            "))
            parser.AddParsedSubObject(BuildCountLiteral("Literal2", "上传文件数"))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                " & vbCrLf & "                </TABLE>" & vbCrLf & "            " & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' The repeater is stored in Repeater1 for the code-behind. It finds its data source by ID
        ''' at binding time, so the source can be added after it in the tree.
        ''' </summary>
        Private Function BuildRepeater1() As Repeater
            Dim userRepeater As New Repeater()
            Repeater1 = userRepeater
            userRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildItemTemplate))
            userRepeater.ID = "Repeater1"
            userRepeater.DataSourceID = "SqlDataSource_User"
            Return userRepeater
        End Function

        ''' <summary>
        ''' TOP (1) means the repeater shows at most one user, and none when the table is empty,
        ''' leaving only the heading. Ties are broken column by column. If two users both have 添加试题数
        ''' 10 and 上传文件数 of 5 and 3, the user with 5 is shown. 生成试卷数 is used only for ordering and
        ''' is not selected.
        ''' </summary>
        Private Function BuildSqlDataSourceUser() As SqlDataSource
            Dim userSource As New SqlDataSource()
            SqlDataSource_User = userSource
            userSource.ID = "SqlDataSource_User"
            userSource.ConnectionString = Convert.ToString(ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), CultureInfo.CurrentCulture)
            userSource.SelectCommand = "SELECT TOP (1) 姓名, 性别, 职务, ID, 添加试题数, 上传文件数 FROM [user] ORDER BY 添加试题数 DESC, 上传文件数 DESC, 生成试卷数 DESC"
            ' DataReader mode streams rows forward only, which is enough for a single-pass
            ' repeater.
            userSource.DataSourceMode = SqlDataSourceMode.DataReader
            Return userSource
        End Function

        ''' <summary>
        ''' Adds the heading, the repeater and the data source in markup order.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As control_sitestarsuser_ascx)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <h2 align=""left""><img src=""./img/png/16/star.png"" border=""0"" />&nbsp;明星用户</h2>" & vbCrLf & "    " & vbCrLf))
            parser.AddParsedSubObject(BuildRepeater1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildSqlDataSourceUser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' The base runs first, and then the tree is built, so all child controls exist before
        ''' Init.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
        End Sub
    End Class
End Namespace
