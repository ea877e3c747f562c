Imports System.Text.RegularExpressions

' News (J24: home page list, ~/admin/NewsEdit.aspx) and site links (J25: the links popup grid).
Public Class NewsLinksTests
    ''' <summary>
    ''' Control names on NewsEdit.aspx, posted as form keys.
    ''' </summary>
    Private Const Title = "ctl00$ContentPlaceHolder1$ASPxTextBox1"
    Private Const Editor = "ctl00$ContentPlaceHolder1$HtmlEditor1"
    Private Const Submit = "ctl00$ContentPlaceHolder1$Button_Submit"
    ''' <summary>
    ''' The site links grid sits inside the SiteLink1 user control on the home page.
    ''' </summary>
    Private Const Grid = "ctl00$ContentPlaceHolder1$SiteLink1$ASPxGridView1"

    ''' <summary>
    ''' Each call returns a new browser logged in as the administrator named by
    ''' ShellTests.AdminName.
    ''' </summary>
    Private Shared Function Admin() As Browser
        Return Browser.LoggedIn(ShellTests.AdminName.Value)
    End Function

    ' Submits ~/admin/NewsEdit.aspx as the page is (add, or edit when opened with ?id=).
    Private Shared Function SubmitNews(b As Browser, page As String, newsTitle As String, html As String) As String
        b.GetPage(page)
        ' Sends the HTML URL-escaped in the editor field. The edit form later shows it
        ' HTML-encoded, so the page must unescape it on save.
        Return b.PostBack(New Dictionary(Of String, String) From {{Title, newsTitle}, {Editor, Uri.EscapeDataString(html)}, {Submit, "x"}})
    End Function

    Private Shared Function NewsId(newsTitle As String) As Long
        ' Sql gives Nothing when no row matches, as the delete test asserts. Convert.ToInt64 turns
        ' that into 0.
        Return Convert.ToInt64(Browser.Sql("ShiTi.db", "SELECT ID FROM SiteNews WHERE NewsTitle = @p0", newsTitle))
    End Function

    ' The postback target of the home page's delete link of news item id.
    Private Shared Function DeleteTarget(html As String, id As Long) As String
        ' Matches lazily from the item's edit link to the first __doPostBack after it. The quote
        ' after the id stops id 12 from matching a link to 123.
        Return Regex.Match(html, "NewsEdit\.aspx\?id=" & id & """[\s\S]*?__doPostBack\(&#39;([^&]+)&#39;").Groups(1).Value
    End Function

    <Fact>
    Public Sub AdminAddsTwoNewsEditsOneAndHomeShowsThemNewestFirst()
        Dim b = Admin()
        Dim first = Browser.UniqueName("n1"), second = Browser.UniqueName("n2")
        Try
            Assert.Contains("alert('添加成功！')", SubmitNews(b, "admin/NewsEdit.aspx", first, "<p>一</p>"))
            ' The second add posts from the page the first add returned, with no reload in
            ' between.
            Assert.Contains("alert('添加成功！')", b.PostBack(New Dictionary(Of String, String) From {{Title, second}, {Editor, Uri.EscapeDataString("<p>二</p>")}, {Submit, "x"}}))
            Dim html = b.GetPage("admin/NewsEdit.aspx?id=" & NewsId(first))
            Assert.Contains("value=""" & first & """", html)
            Assert.Contains("&lt;p&gt;一&lt;/p&gt;", html)
            Assert.Contains("alert('更新成功！')", SubmitNews(b, "admin/NewsEdit.aspx?id=" & NewsId(first), first & "改", "<b>改过</b>"))
            html = b.GetPage("index.aspx")
            ' Both headings must be present, and the edited one must come first. Editing redates
            ' the item, so it sorts before the item added after it.
            Dim edited = html.IndexOf("<h2>" & first & "改</h2>"), older = html.IndexOf("<h2>" & second & "</h2>")
            Assert.True(edited >= 0 AndAlso older > edited, "the edited item (dated now) comes before the other")
            Assert.Contains("<b>改过</b>", html)
        Finally
            ' Deletes all three titles, because the first item was renamed.
            Browser.Sql("ShiTi.db", "DELETE FROM SiteNews WHERE NewsTitle IN (@p0, @p1, @p2)", first, first & "改", second)
        End Try
    End Sub

    <Fact>
    Public Sub NewsComeFiveAPageWithThePager()
        Dim tag = Browser.UniqueName("np")
        ' The six AddDate values, built from i, sort after any other test's news, so these items
        ' fill the top of the newest-first list. Six items at five per page leave one for the next
        ' page.
        For i = 1 To 6
            Browser.Sql("ShiTi.db", "INSERT INTO SiteNews (NewsTitle, NewsContent, AddDate) VALUES (@p0, 'c', @p1)", tag & i, "9999-01-0" & i & " 00:00:00")   ' newer than any other test's news
        Next
        Try
            Dim b = Admin()
            Dim html = b.GetPage("index.aspx")
            Dim shown = Function(h As String) Regex.Matches(h, "<h2>(" & tag & "\d)</h2>").Select(Function(m) m.Groups(1).Value).ToArray()
            Assert.Equal({tag & 6, tag & 5, tag & 4, tag & 3, tag & 2}, shown(html))
            ' The pager argument "1" is the second page, which holds only the oldest item.
            html = b.PostBack(Nothing, "ctl00$ContentPlaceHolder1$SiteNews1$ASPxPager1", "1")
            Assert.Equal({tag & 1}, shown(html))
        Finally
            Browser.Sql("ShiTi.db", "DELETE FROM SiteNews WHERE NewsTitle LIKE @p0", tag & "%")
        End Try
    End Sub

    <Fact>
    Public Sub AdminDeletesNewsOnHomePageAndASecondDeleteFails()
        Dim tag = Browser.UniqueName("nd")
        Browser.Sql("ShiTi.db", "INSERT INTO SiteNews (NewsTitle, NewsContent, AddDate) VALUES (@p0, 'c', '2999-06-01 00:00:00')", tag)
        Dim id = NewsId(tag)
        Try
            ' The second admin loads the home page before the first one deletes, so its page still
            ' lists the item.
            Dim a = Admin(), c = Admin()
            c.GetPage("index.aspx")
            Dim html = a.GetPage("index.aspx")
            html = a.PostBack(Nothing, DeleteTarget(html, id))
            Assert.DoesNotContain("<h2>" & tag & "</h2>", html)
            Assert.Null(Browser.Sql("ShiTi.db", "SELECT ID FROM SiteNews WHERE ID = @p0", id))
            ' A second page still showing the item: its delete finds no row.
            Assert.Contains("alert('删除失败！')", c.PostBack(Nothing, DeleteTarget(c.Html, id)))
        Finally
            Browser.Sql("ShiTi.db", "DELETE FROM SiteNews WHERE NewsTitle = @p0", tag)
        End Try
    End Sub

    <Fact>
    Public Sub EditOfAMissingNewsItemReportsFailure()
        Dim b = Admin()
        ' A missing id still opens the form in update mode, and saving it reports failure.
        Dim html = b.GetPage("admin/NewsEdit.aspx?id=999999999")
        Assert.Contains("value=""更新""", html)
        Assert.Contains("alert('更新失败！')", SubmitNews(b, "admin/NewsEdit.aspx?id=999999999", "无", "x"))
    End Sub

    <Fact>
    Public Sub MemberSeesNewsAndLinksWithoutEditingOrModeButtons()
        Dim tag = Browser.UniqueName("nm")
        Browser.Sql("ShiTi.db", "INSERT INTO SiteNews (NewsTitle, NewsContent, AddDate) VALUES (@p0, 'c', '2999-06-02 00:00:00')", tag)
        Try
            Dim b As New Browser()
            b.NewMember("w2m")   ' a new member: a member's home page is output-cached for a minute
            Dim html = b.GetPage("index.aspx")
            Assert.Contains("<h2>" & tag & "</h2>", html)
            ' A member sees no edit link, edit panel, links popup or design button, and the editor
            ' page sends them to login.
            Assert.DoesNotContain("NewsEdit.aspx?id=", html)
            Assert.DoesNotContain("SiteNews1_Panel_Edit", html)
            Assert.DoesNotContain("SiteLinkWindow.ShowAtElement", html)
            Assert.DoesNotContain("Button_Design", html)
            b.GetPage("admin/NewsEdit.aspx")
            Assert.EndsWith("Login.aspx", b.Url)
        Finally
            Browser.Sql("ShiTi.db", "DELETE FROM SiteNews WHERE NewsTitle = @p0", tag)
        End Try
    End Sub

    <Fact>
    Public Sub AdminAddsEditsAndDeletesALinkAndTheListFollowsOnClose()
        Dim tag = Browser.UniqueName("lk")
        Dim b = Admin()
        Dim html = b.GetPage("index.aspx")
        Assert.Contains("SiteLinkWindow.ShowAtElement", html)
        ' The script run when the popup closes posts the page back with this target.
        Dim close = Regex.Match(html, "CloseUp:function\(s, e\) \{[^}]*__doPostBack\('([^']*)'").Groups(1).Value
        ' The target must be a rendered name, not a server tag that was left unevaluated.
        Assert.DoesNotContain("<%", close)
        ' Looks up the link's ID by text prefix each time it is called, so it still works after
        ' the rename. It returns that row's data-vi visible index in the grid.
        Dim row = Function(h As String) Regex.Match(h, "data-vi=""(\d+)"" data-k=""" & Browser.Sql("ShiTi.db", "SELECT ID FROM SiteLink WHERE [显示文本] LIKE @p0", tag & "%").ToString() & """").Groups(1).Value
        ' Lists each home page link whose text starts with tag, as "text url".
        Dim list = Function(h As String) Regex.Matches(h, "<li><a target=""_blank"" href=""([^""]*)"">(" & tag & "[^<]*)</a></li>").Select(Function(m) m.Groups(2).Value & " " & m.Groups(1).Value).ToArray()
        Try
            ' NEW opens an empty row and UPD saves it. The home list only changes after the close
            ' postback.
            b.PostBack(Nothing, Grid, "NEW")
            html = b.PostBack(New Dictionary(Of String, String) From {{Grid & "$e1", tag}, {Grid & "$e2", "http://a.example/"}}, Grid, "UPD")
            Assert.Equal({tag & " http://a.example/"}, list(b.PostBack(Nothing, close)))

            html = b.PostBack(Nothing, Grid, "EDIT|" & row(b.Html))
            Assert.Contains("name=""" & Grid & "$e1"" value=""" & tag & """", html)
            b.PostBack(New Dictionary(Of String, String) From {{Grid & "$e1", tag & "改"}, {Grid & "$e2", "http://b.example/"}}, Grid, "UPD")
            Assert.Equal({tag & "改 http://b.example/"}, list(b.PostBack(Nothing, close)))

            ' The row index is read again from the current page before the delete, because the
            ' grid was re-rendered.
            b.PostBack(Nothing, Grid, "DEL|" & row(b.Html))
            Assert.Empty(list(b.PostBack(Nothing, close)))
        Finally
            ' LIKE with tag% removes both the first and the renamed link.
            Browser.Sql("ShiTi.db", "DELETE FROM SiteLink WHERE [显示文本] LIKE @p0", tag & "%")
        End Try
    End Sub
End Class
