Imports System.Text.RegularExpressions

' The site shell: home page (J1), master page (J2), site map page (J3).
Public Class ShellTests
    ' One administrator, registered once for these tests and NewsLinksTests.
    Public Shared ReadOnly AdminName As New Lazy(Of String)(AddressOf NewAdmin)

    ''' <summary>
    ''' Called once through the Lazy, so every test in the run that reads AdminName.Value shares
    ''' this one administrator.
    ''' </summary>
    Private Shared Function NewAdmin() As String
        Dim name = New Browser().Register("w2a")
        Browser.MakeAdmin(name)
        Return name
    End Function

    ''' <summary>
    ''' Decoded into bytes for the [照片] column. The test only checks that the picture page answers
    ''' with a nonempty image/jpeg body.
    ''' </summary>
    Private Const Png1x1 As String = "iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAIAAACQd1PeAAAADElEQVR4nGP4z8AAAAMBAQDJ/pLvAAAAAElFTkSuQmCC"

    <Fact>
    Public Sub HomePageShowsNewsStarUserTopFilesAndLinks()
        ' Every row inserted below carries this tag, so the Finally block deletes exactly those
        ' rows even when an assert fails.
        Dim tag = Browser.UniqueName("w2h")
        Browser.Sql("ShiTi.db", "INSERT INTO SiteNews (NewsTitle, NewsContent, AddDate) VALUES (@p0, '<p>正文</p>', '2999-01-01 00:00:00')", tag)
        Dim userId = Browser.Sql("ShiTi.db", "INSERT INTO [user] ([姓名], [职务], [添加试题数], [上传文件数], [照片]) VALUES (@p0, '教师', 2000000000, 7, @p1); SELECT last_insert_rowid()", tag, Convert.FromBase64String(Png1x1))
        ' The file name is the tag plus <i>, which the page must show HTML-encoded as &lt;i&gt;.
        Dim fileId = Browser.Sql("ShiTi.db", "INSERT INTO [file] ([上传者], [类别], [文件名], [下载次数]) VALUES (@p0, '默认分类', @p0 || '<i>', 2000000000); SELECT last_insert_rowid()", tag)
        Browser.Sql("ShiTi.db", "INSERT INTO SiteLink ([显示文本], [链结]) VALUES (@p0, 'http://example.com/w2')", tag)
        Try
            Dim b = Browser.LoggedIn(AdminName.Value)   ' an administrator's home page is never served from the output cache
            Dim html = b.GetPage("index.aspx")
            Assert.Contains("<h2>" & tag & "</h2>", html)
            Assert.Contains("<p>正文</p>", html)
            ' The user's row must show, in order, the picture link for the new ID, the tag, 教师,
            ' 2000000000 and 7 before </td>. [\s\S] crosses line breaks.
            Assert.Matches("GetHeadPic\.aspx\?id=" & userId.ToString() & "'[\s\S]*?" & tag & "[\s\S]*?教师[\s\S]*?2000000000[\s\S]*?7\s*</td>", html)
            Assert.Contains("downloadfiles.aspx?id=" & fileId.ToString() & """>" & tag & "&lt;i&gt;</a>", html)
            Assert.Contains("<li><a target=""_blank"" href=""http://example.com/w2"">" & tag & "</a></li>", html)
            Dim pic = b.GetBytes("GetHeadPic.aspx?id=" & userId.ToString())
            ' The page answers image/jpeg even though PNG bytes were stored.
            Assert.Equal("image/jpeg", pic.Content.Headers.ContentType.MediaType)
            Assert.True(pic.Content.ReadAsByteArrayAsync().Result.Length > 0)
        Finally
            Browser.Sql("ShiTi.db", "DELETE FROM SiteNews WHERE NewsTitle = @p0; DELETE FROM [user] WHERE [姓名] = @p0; DELETE FROM [file] WHERE [上传者] = @p0; DELETE FROM SiteLink WHERE [显示文本] = @p0", tag)
        End Try
    End Sub

    <Fact>
    Public Sub AdminSwitchesWebPartsModes()
        Dim b = Browser.LoggedIn(AdminName.Value)
        Dim html = b.GetPage("index.aspx")
        Assert.Matches("Button_Browser"" value=""浏览模式"" disabled=""disabled""", html)
        Assert.DoesNotContain("CatalogZone1", html)
        ' Posting a button's name and value sends its click. The catalog zone then appears, and
        ' the design button becomes the disabled one.
        html = b.PostBack(New Dictionary(Of String, String) From {{"ctl00$ContentPlaceHolder1$Button_Design", "设计模式"}})
        Assert.Contains("id=""ctl00_ContentPlaceHolder1_CatalogZone1""", html)
        Assert.Matches("Button_Design"" value=""设计模式"" disabled=""disabled""", html)
        html = b.PostBack(New Dictionary(Of String, String) From {{"ctl00$ContentPlaceHolder1$Button_Browser", "浏览模式"}})
        Assert.DoesNotContain("CatalogZone1", html)
    End Sub

    <Fact>
    Public Sub MasterShowsSubtitleStatusTabsAndLogsOut()
        Dim visitor As New Browser()
        Dim html = visitor.GetPage("SiteMapPage.aspx")
        Assert.Contains(">V1.2 未注册</span>", html)
        Assert.DoesNotContain("你好！", html)
        Assert.Matches("name=""ctl00\$ASPxPageControl1"" value=""4""", html)   ' the page sets tab 4
        Assert.Matches("<span><a [^>]*>首页</a></span><span> &gt; </span><span>网站地图</span>", html)

        Dim name = AdminName.Value
        ' Two messages for the admin and one for another name. The expected count is read back
        ' from the database rather than fixed at two.
        Browser.Sql("ShiTi.db", "INSERT INTO usermsg ([姓名], [发送者], [消息], [日期]) VALUES (@p0, 'x', 'a', '2020-01-01'), (@p0, 'x', 'b', '2020-01-01'), ('其他人', 'x', 'c', '2020-01-01')", name)
        Try
            Dim b = Browser.LoggedIn(name)
            html = b.GetPage("index.aspx")
            Dim count = Convert.ToInt32(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM usermsg WHERE [姓名] = @p0", name))
            Assert.Contains(">" & name & " 你好！</span>", html)
            Assert.Matches("href=""user/LookUserMsg.aspx""[^>]*>消息\(" & count & "\)</a>", html)
            Assert.Matches("name=""ctl00\$ASPxPageControl1"" value=""0""", html)
            ' The logout postback target is read from the rendered anchor, where quotes appear as
            ' &#39;.
            Dim logout = Regex.Match(html, "__doPostBack\(&#39;(ctl00\$LoginStatus1\$\w+)&#39;,&#39;&#39;\)"">注销<").Groups(1).Value
            html = b.PostBack(Nothing, logout)
            Assert.DoesNotContain("你好！", html)
            Assert.Contains(">登录</a>", html)
        Finally
            Browser.Sql("ShiTi.db", "DELETE FROM usermsg WHERE [姓名] IN (@p0, '其他人')", name)
        End Try
    End Sub

    <Fact>
    Public Sub SiteMapPageListsEveryNodeOfWebSitemap()
        Dim html = New Browser().GetPage("SiteMapPage.aspx")
        Dim map = XDocument.Load(IO.Path.Combine(Browser.SiteRoot, "Web.sitemap"))
        For Each node In map.Descendants().Where(Function(n) n.Name.LocalName = "siteMapNode")
            Dim url = CStr(node.Attribute("url"))
            ' A node without a url must appear as plain text after >. A node with a url must
            ' appear as an href with its first two characters replaced by /, so ~/index.aspx
            ' becomes /index.aspx.
            Assert.Contains(If(url Is Nothing, ">", "href=""/" & url.Substring(2) & """>") & CStr(node.Attribute("title")) & "<", html)
        Next
    End Sub
End Class
