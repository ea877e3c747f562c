Imports System.Text.RegularExpressions

' Two members shared by the files tests (registering takes the web service 5 seconds each).
Public Class FilesMembers
    ''' <summary>
    ''' The fixture builds these two members once, and every test in FilesTests shares them.
    ''' </summary>
    Public ReadOnly A As String
    Public ReadOnly B As String

    Public Sub New()
        ' Registering through the web service does not log this browser in, so one browser can
        ' create both members.
        Dim b As New Browser()
        A = b.Register("fa")
        Me.B = b.Register("fb")
    End Sub
End Class

' Uploaded files (J20-J23): the upload page and its categories popup, browsing and downloading,
' and the member's own files.
Public Class FilesTests
    Implements IClassFixture(Of FilesMembers)

    Private Const Upload As String = "user/UpLoadFile.aspx"
    ''' <summary>
    ''' This is the unique name of the categories popup's grid; it is posted as __EVENTTARGET
    ''' together with grid commands such as NEW, UPD, EDIT|n, DEL|n and PAGE|n.
    ''' </summary>
    Private Const GroupGrid As String = "ctl00$ContentPlaceHolder1$AddUpLoadGroupWindow1$ASPxGridView1"
    Private Const Look As String = "ctl00$ContentPlaceHolder1$LookUpLoadFiles1$"
    Private Const MyGrid As String = "ctl00$ContentPlaceHolder1$LookUpLoadFiles_My1$ASPxGridView1"
    Private ReadOnly Members As FilesMembers

    Public Sub New(members As FilesMembers)
        Me.Members = members
    End Sub

    Private Shared Function NewGroup() As String
        Dim name = Browser.UniqueName("类")
        ' Categories are inserted straight into ShiTi.db so the tests do not depend on the popup.
        Browser.Sql("ShiTi.db", "INSERT INTO [filegroup] ([类别]) VALUES (@p0)", name)
        Return name
    End Function

    ' A [file] row as an upload leaves it, dated age seconds ago (now: listed first); gives its ID.
    Private Shared Function NewFile(uploader As String, group As String, fileName As String, Optional data As Byte() = Nothing, Optional age As Integer = 0) As Long
        ' The SELECT after the INSERT returns the new row's ID. Subtracting age seconds makes a
        ' larger age older, and the milliseconds keep rows made in the same second apart. When no
        ' data is given, three bytes are stored.
        Return CLng(Browser.Sql("ShiTi.db", "INSERT INTO [file] ([上传者],[类别],[文件名],[文件],[描述],[上传日期]) VALUES (@p0,@p1,@p2,@p3,'d',@p4); SELECT last_insert_rowid()",
            uploader, group, fileName, If(data, New Byte() {1, 2, 3}), DateTime.Now.AddSeconds(-age).ToString("yyyy-MM-dd HH:mm:ss.fff")))
    End Function

    Private Shared Function Count(table As String, column As String, where As String, value As Object) As Long
        ' This returns the value of the named column in the row whose where-column equals value,
        ' for example a member's upload counter; it does not count rows.
        Return CLng(Browser.Sql("ShiTi.db", "SELECT [" & column & "] FROM [" & table & "] WHERE " & where & " = @p0", value))
    End Function

    ' The page's selected options (as a browser posts them) with the given fields over them.
    Private Shared Function WithSelects(html As String, fields As IDictionary(Of String, String)) As Dictionary(Of String, String)
        ' Browser.FormFields reads only <input> tags, so each <select>'s chosen option is
        ' collected here to be posted as a browser would.
        Dim all As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(html, "<select[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            ' When no option is marked selected, the match fails and its group is "", so that
            ' select is posted as empty.
            Dim sel = Regex.Match(m.Groups(2).Value, "<option value=""([^""]*)"" selected")
            all(WebUtility.HtmlDecode(m.Groups(1).Value)) = WebUtility.HtmlDecode(sel.Groups(1).Value)
        Next
        ' The given fields are applied last and override the selects.
        For Each kv In fields
            all(kv.Key) = kv.Value
        Next
        Return all
    End Function

    Private Shared Function RowIndex(html As String, key As Long) As String
        ' The grid's row markup carries the visible index (data-vi) next to the key (data-k). The
        ' visible index is what EDIT| and DEL| need.
        Dim m = Regex.Match(html, "data-vi=""(\d+)"" data-k=""" & key & """")
        Assert.True(m.Success, "row " & key & " not shown")
        Return m.Groups(1).Value
    End Function

    <Fact>
    Public Sub UploadStoresTheFileInItsCategoryAndCountsIt()
        Dim b = Browser.LoggedIn(Members.A)
        Dim group = NewGroup()
        ' The upload counter is read before the upload so that the test can expect exactly one
        ' more.
        Dim before = Count("user", "上传文件数", "[姓名]", Members.A)
        Dim html = b.GetPage(Upload)
        Assert.Contains("ShowUpLoadGroupWindow(this)", html)
        Assert.Contains("src=""../swfupload/swfupload.js""", html)
        ' The directly inserted category must already be offered in the category list.
        Assert.Contains("<option value=""" & group & """", html)
        Assert.Contains("function SWFUpload", b.GetPage("swfupload/swfupload.js"))
        Dim name = Browser.UniqueName("up") & ".txt"
        Dim data = Text.Encoding.UTF8.GetBytes("内容 " & name)
        ' This posts as SWFUpload does: the category in "group", the description in "fileinfo" and
        ' the file in "Filedata". The reply body is exactly the success text.
        b.PostMultipart(Upload, New Dictionary(Of String, String) From {{"group", group}, {"fileinfo", "说明文字"}}, "Filedata", name, data)
        Assert.Equal("上传成功！", b.Html)
        Assert.Equal(Members.A, CStr(Browser.Sql("ShiTi.db", "SELECT [上传者] FROM [file] WHERE [文件名] = @p0 AND [类别] = @p1 AND [描述] = '说明文字'", name, group)))
        ' The stored bytes equal the uploaded ones.
        Assert.Equal(data, CType(Browser.Sql("ShiTi.db", "SELECT [文件] FROM [file] WHERE [文件名] = @p0", name), Byte()))
        Assert.Equal(before + 1, Count("user", "上传文件数", "[姓名]", Members.A))
    End Sub

    <Fact>
    Public Sub CategoriesPopupAddsRenamesAndDeletesACategory()
        Dim b = Browser.LoggedIn(Members.A)
        b.GetPage(Upload)
        Assert.Contains("aspxGVAddNewRow('ctl00_ContentPlaceHolder1_AddUpLoadGroupWindow1_ASPxGridView1')", b.Html)
        Dim name = Browser.UniqueName("类")
        ' NEW opens a new row; UPD then saves it with the first editor's value.
        b.PostBack(Nothing, GroupGrid, "NEW")
        b.PostBack(New Dictionary(Of String, String) From {{GroupGrid & "$e1", name}}, GroupGrid, "UPD")
        Dim id = CLng(Browser.Sql("ShiTi.db", "SELECT [ID] FROM [filegroup] WHERE [类别] = @p0", name))
        ' The row's page index is the count of other categories below its ID, leaving out 默认分类,
        ' divided by 7 rows a page: for example, 15 such rows give 15 \ 7 = 2, so PAGE|2 comes
        ' before the row is looked up.
        Dim pages = CInt(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [filegroup] WHERE [类别] <> '默认分类' AND [ID] < @p0", id)) \ 7
        If pages > 0 Then b.PostBack(Nothing, GroupGrid, "PAGE|" & pages)
        b.PostBack(Nothing, GroupGrid, "EDIT|" & RowIndex(b.Html, id))
        b.PostBack(New Dictionary(Of String, String) From {{GroupGrid & "$e1", name & "新"}}, GroupGrid, "UPD")
        Assert.Equal(name & "新", CStr(Browser.Sql("ShiTi.db", "SELECT [类别] FROM [filegroup] WHERE [ID] = @p0", id)))
        ' The reloaded upload page (the popup's CloseUp) lists the renamed category.
        Assert.Contains("<option value=""" & name & "新""", b.GetPage(Upload))
        ' The GET above reloaded the grid on its first page, so it is paged again before the
        ' delete.
        If pages > 0 Then b.PostBack(Nothing, GroupGrid, "PAGE|" & pages)
        b.PostBack(Nothing, GroupGrid, "DEL|" & RowIndex(b.Html, id))
        Assert.Equal(0L, CLng(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [filegroup] WHERE [ID] = @p0", id)))
    End Sub

    <Fact>
    Public Sub LookUpFilesFiltersByCategoryAndByUploader()
        Dim b = Browser.LoggedIn(Members.A)
        ' Member A uploads a1 into g1 and a2 into g2 through the page, while B's b1 in g1 is
        ' inserted directly.
        Dim g1 = NewGroup(), g2 = NewGroup()
        Dim a1 = Browser.UniqueName("a1_") & ".txt", a2 = Browser.UniqueName("a2_") & ".txt", b1 = Browser.UniqueName("丙") & ".txt"
        b.GetPage(Upload)
        b.PostMultipart(Upload, New Dictionary(Of String, String) From {{"group", g1}, {"fileinfo", "一"}}, "Filedata", a1, New Byte() {1})
        b.PostMultipart(Upload, New Dictionary(Of String, String) From {{"group", g2}, {"fileinfo", "二"}}, "Filedata", a2, New Byte() {2})
        NewFile(Members.B, g1, b1)
        Dim html = b.GetPage("user/LookUpLoadFiles.aspx")
        Assert.Contains(a1, html)
        ' 检索 with the boxes as they come (全部, 全部) lists everything.
        html = b.PostBack(WithSelects(html, New Dictionary(Of String, String) From {{Look & "Button_Filter", "检索"}}))
        Assert.Contains(a1, html)
        Assert.Contains(b1, html)
        ' Filtering by g1 keeps both members' g1 files and drops a2.
        html = b.PostBack(WithSelects(html, New Dictionary(Of String, String) From {{Look & "ASPxComboBox1", g1}, {Look & "Button_Filter", "检索"}}))
        Assert.Contains(a1, html)
        Assert.Contains(b1, html)
        Assert.DoesNotContain(a2, html)
        ' "*" puts the category box back to all, and the uploader box then keeps only A's files.
        html = b.PostBack(WithSelects(html, New Dictionary(Of String, String) From {{Look & "ASPxComboBox1", "*"}, {Look & "ASPxComboBox_user", Members.A}, {Look & "Button_Filter", "检索"}}))
        Assert.Contains(a1, html)
        Assert.Contains(a2, html)
        Assert.DoesNotContain(b1, html)
    End Sub

    <Fact>
    Public Sub LookUpFilesPagesKeepTheFilter()
        Dim b = Browser.LoggedIn(Members.A)
        Dim g = NewGroup()
        ' Ages run from 60 down to 48 seconds, so file 0 is the oldest and the only one pushed to
        ' page 2.
        Dim ids = Enumerable.Range(0, 13).Select(Function(i) NewFile(Members.B, g, "页" & i & "_" & g & ".txt", age:=60 - i)).ToList()
        Dim html = b.GetPage("user/LookUpLoadFiles.aspx")
        html = b.PostBack(WithSelects(html, New Dictionary(Of String, String) From {{Look & "ASPxComboBox1", g}, {Look & "Button_Filter", "检索"}}))
        ' 4 columns by 3 rows a page, newest first: the oldest is on page 2, alone.
        Assert.Equal(12, Regex.Matches(html, "_" & g & "\.txt").Count)
        ' File 0 is the oldest, so it is not on the first page.
        Assert.DoesNotContain("页0_", html)
        ' Argument "1" moves the data view to the second page. WithSelects reposts the category
        ' box, so the filter still applies.
        html = b.PostBack(WithSelects(html, New Dictionary(Of String, String)), Look & "ASPxDataView1", "1")
        Assert.Equal(1, Regex.Matches(html, "_" & g & "\.txt").Count)
        Assert.Contains("页0_" & g, html)
        ' The one file on page 2 links to the download page by the oldest file's ID.
        Assert.Contains("downloadfiles.aspx?id=" & ids(0) & """", html)
    End Sub

    <Fact>
    Public Sub DownloadSendsTheFileWithNameAndTypeAndCountsIt()
        Dim b = Browser.LoggedIn(Members.A)
        Dim name = Browser.UniqueName("下载 文件") & ".doc"
        ' The 3000 bytes cycle through 0 to 250, so a change anywhere in the stream would show up
        ' in the comparison.
        Dim data = Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Dim id = NewFile(Members.B, "默认分类", name, data)
        Dim before = Count("user", "下载文件数", "[姓名]", Members.A)
        Dim res = b.GetBytes("user/DownLoadFiles.aspx?id=" & id)
        Assert.Equal(HttpStatusCode.OK, res.StatusCode)
        Assert.Equal(data, res.Content.ReadAsByteArrayAsync().Result)
        Assert.Equal("application/msword", res.Content.Headers.ContentType.MediaType)
        Assert.Equal("attachment", res.Content.Headers.ContentDisposition.DispositionType)
        ' The file name travels URL-encoded in Content-Disposition, and the space and Chinese
        ' characters must come back intact.
        Assert.Equal(name, WebUtility.UrlDecode(res.Content.Headers.ContentDisposition.FileName))
        ' The file is new, so one download leaves its count at 1.
        Assert.Equal(1L, Count("file", "下载次数", "[ID]", id))
        Assert.Equal(before + 1, Count("user", "下载文件数", "[姓名]", Members.A))
    End Sub

    <Theory>
    <InlineData("a.TXT", "text/plain")>
    <InlineData("b.jpeg", "image/jpeg")>
    <InlineData("c.rtf", "application/rtf")>
    <InlineData("d.bin", "application/octet-stream")>
    <InlineData("readme", "application/octet-stream")>
    Public Sub DownloadTypeFollowsTheExtension(fileName As String, type As String)
        Dim b = Browser.LoggedIn(Members.A)
        Dim id = NewFile(Members.A, "默认分类", fileName)
        Assert.Equal(type, b.GetBytes("user/DownLoadFiles.aspx?id=" & id).Content.Headers.ContentType.MediaType)
    End Sub

    <Fact>
    Public Sub MyFilesEditsAndDeletesOwnFilesAndNeverShowsOthers()
        Dim g1 = NewGroup(), g2 = NewGroup()
        ' The files are inserted before the login, so the page's first load already lists them.
        Dim keep = NewFile(Members.A, g1, Browser.UniqueName("留") & ".txt")
        Dim gone = NewFile(Members.A, g1, Browser.UniqueName("删") & ".txt")
        Dim other = Browser.UniqueName("他人") & ".txt"
        NewFile(Members.B, g1, other)
        Dim b = Browser.LoggedIn(Members.A)
        Dim html = b.GetPage("user/LookUpLoadFiles_My.aspx")
        Assert.DoesNotContain(other, html)
        ' Another member's file must stay hidden while the row is in edit mode as well.
        html = b.PostBack(Nothing, MyGrid, "EDIT|" & RowIndex(html, keep))
        Assert.DoesNotContain(other, html)
        ' Editors $e2 and $e4 carry the new category and the new description.
        html = b.PostBack(New Dictionary(Of String, String) From {{MyGrid & "$e2", g2}, {MyGrid & "$e4", "新的描述"}}, MyGrid, "UPD")
        Assert.DoesNotContain(other, html)
        Assert.Equal(g2, CStr(Browser.Sql("ShiTi.db", "SELECT [类别] FROM [file] WHERE [ID] = @p0", keep)))
        Assert.Equal("新的描述", CStr(Browser.Sql("ShiTi.db", "SELECT [描述] FROM [file] WHERE [ID] = @p0", keep)))
        ' Editing does not change the uploader.
        Assert.Equal(Members.A, CStr(Browser.Sql("ShiTi.db", "SELECT [上传者] FROM [file] WHERE [ID] = @p0", keep)))
        html = b.PostBack(Nothing, MyGrid, "DEL|" & RowIndex(html, gone))
        Assert.Equal(0L, CLng(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [file] WHERE [ID] = @p0", gone)))
        ' After CLEAR the grid still shows only A's files and keeps the saved description.
        html = b.PostBack(Nothing, MyGrid, "CLEAR")
        Assert.DoesNotContain(other, html)
        Assert.Contains("新的描述", html)
    End Sub
End Class
