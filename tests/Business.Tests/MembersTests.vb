' J10-J13: the member's details and photo (~/user/UserInfo.aspx, UpUserImage.aspx), the user card
' (GetUserInfo.aspx, GetUserImage.aspx, GetHeadPic.aspx), notes (SendMsg.aspx, LookUserMsg.aspx)
' and member admin (~/admin/LookAllUser.aspx with WebService.UnLockUser/DeleteUser).
Public Class MembersTests
    ''' <summary>
    ''' Prefix that ASP.NET gives to control names inside the content placeholder. The form keys and
    ''' postback targets below are built from it.
    ''' </summary>
    Private Const Cp As String = "ctl00$ContentPlaceHolder1$"
    ''' <summary>
    ''' Unique name of the details grid on UserInfo.aspx. It is the target of the EDIT and UPD
    ''' postbacks, and with $eN appended it names the cells of the row being edited.
    ''' </summary>
    Private Const Grid As String = Cp & "lookuserother1$ASPxGridView1"
    ''' <summary>
    ''' Bytes posted as the photo file and also written directly into the 照片 column. AssertJpeg
    ''' expects the photo pages to serve JPEG, not the uploaded bytes as they came.
    ''' </summary>
    Private Shared ReadOnly Png As Byte() = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8z8BQDwAEhQGAhKmMIQAAAABJRU5ErkJggg==")

    ''' <summary>
    ''' Builds form fields from alternating key and value arguments, so Fields("a", "1", "b", "2")
    ''' gives {a=1, b=2}. A repeated key keeps its last value. An odd count makes pairs(i + 1) run
    ''' past the end of the array.
    ''' </summary>
    Private Shared Function Fields(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>
    ''' Posts {"username": name} as JSON to the named web service method. It lowercases the reply so
    ''' that tests can compare it with "true" or "false".
    ''' </summary>
    Private Shared Function Service(b As Browser, method As String, name As String) As String
        Return b.CallService(method, Text.Json.JsonSerializer.Serialize(New With {.username = name})).ToLowerInvariant()
    End Function

    ''' <summary>
    ''' Loads the page first so FormFields can copy its current hidden state into the multipart
    ''' post. When content is Nothing, no file part name is sent, which acts as pressing upload with
    ''' no file chosen.
    ''' </summary>
    Private Shared Sub UploadPhoto(b As Browser, fileName As String, content As Byte())
        b.GetPage("user/UpUserImage.aspx")
        b.PostMultipart("user/UpUserImage.aspx", b.FormFields(Fields("Button1", "上传")), If(content Is Nothing, Nothing, "FileUpload1"), fileName, content)
    End Sub

    ''' <summary>
    ''' Checks both the Content-Type header and the first two bytes, FF D8, which open every JPEG. A
    ''' reply that only claims to be JPEG therefore fails.
    ''' </summary>
    Private Shared Sub AssertJpeg(b As Browser, path As String)
        Dim res = b.GetBytes(path)
        Assert.Equal("image/jpeg", res.Content.Headers.ContentType.MediaType)
        Assert.Equal(New Byte() {&HFF, &HD8}, res.Content.ReadAsByteArrayAsync().Result.Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub MemberEditsDetailsEmailAndPhotoOnUserInfo()
        Dim b As New Browser()
        Dim name = b.NewMember("info")
        b.GetPage("user/UserInfo.aspx")
        Assert.Contains("function showPopWindow(", b.Html)
        ' EDIT|0 opens row 0, the member's own row, for editing. The $eN editors posted next exist
        ' only while the row is in edit mode.
        b.PostBack(Nothing, Grid, "EDIT|0")
        b.PostBack(Fields(Grid & "$e2", "女", Grid & "$e3", "教师", Grid & "$e4", "12345678", Grid & "$e5", "http://www.x.cn", Grid & "$e6", "123456"), Grid, "UPD")
        Assert.Contains("<td>教师</td>", b.Html)
        ' Reads the stored row back, joined with '|' into one string. This proves the values were
        ' saved, not only shown on the page.
        Assert.Equal("女|教师|12345678|http://www.x.cn|123456", CStr(Browser.Sql("ShiTi.db", "SELECT 性别 || '|' || 职务 || '|' || 电话 || '|' || 主页 || '|' || QQ FROM [user] WHERE [姓名] = @p0", name)))

        ' The e-mail lives in the membership store, aspnetdb.sqlite, not in the [user] row, so it
        ' is checked there.
        b.PostBack(Fields(Cp & "lookuserinfo1$ASPxTextBox2", "new_" & name & "@test.cn", Cp & "lookuserinfo1$Button1", "更新邮箱"))
        Assert.Equal("new_" & name & "@test.cn", CStr(Browser.Sql("aspnetdb.sqlite", "SELECT Email FROM Users WHERE Username = @p0", name)))

        UploadPhoto(b, "me.png", Png)
        Assert.Contains("上传成功！", b.Html)
        AssertJpeg(b, "user/GetUserImage.aspx?name=" & Uri.EscapeDataString(name))
        ' The photo can be reached both by member name and by the [user] row ID, and both must
        ' give JPEG.
        AssertJpeg(b, "GetHeadPic.aspx?id=" & CStr(Browser.Sql("ShiTi.db", "SELECT ID FROM [user] WHERE [姓名] = @p0", name)))
    End Sub

    <Fact>
    Public Sub UserInfoRefusesBadHomePageOrQQAndPhotosThatAreNoImages()
        Dim b As New Browser()
        Dim name = b.NewMember("bad")
        b.GetPage("user/UserInfo.aspx")
        b.PostBack(Nothing, Grid, "EDIT|0")
        ' Sends a home page with no scheme and a QQ containing a letter. The null 职务 read below
        ' shows that even the valid field is not saved when another field is refused.
        b.PostBack(Fields(Grid & "$e3", "教师", Grid & "$e5", "www.x.cn", Grid & "$e6", "12a"), Grid, "UPD")
        Assert.Contains("请输入正确的网络地址，例：http://www.baidu.com", b.Html)
        Assert.Contains("错误的QQ号码。", b.Html)
        Assert.IsType(Of DBNull)(Browser.Sql("ShiTi.db", "SELECT 职务 FROM [user] WHERE [姓名] = @p0", name))

        ' Sends one post with no file part and one with a text file. Neither may fill 照片.
        UploadPhoto(b, Nothing, Nothing)
        Assert.Contains("请选择头像图片！", b.Html)
        UploadPhoto(b, "me.txt", Text.Encoding.UTF8.GetBytes("not an image"))
        Assert.Contains("只能上传图片文件！", b.Html)
        Assert.IsType(Of DBNull)(Browser.Sql("ShiTi.db", "SELECT 照片 FROM [user] WHERE [姓名] = @p0", name))
    End Sub

    <Fact>
    Public Sub UserCardShowsTheMembersDetailsAndPhoto()
        Dim b As New Browser()
        Dim name = b.NewMember("card")
        ' Writes the details and photo straight into the database, so the card does not depend on
        ' the edit page working.
        Browser.Sql("ShiTi.db", "UPDATE [user] SET [职务] = '班主任', [QQ] = '10001', [照片] = @p1 WHERE [姓名] = @p0", name, Png)
        b.GetPage("user/LookUserMsg.aspx")
        Assert.Contains("function OnShowUserInfo(", b.Html)
        ' The message page must carry the script that loads the card and opens the send-note
        ' window, not only the card page itself.
        Assert.Contains("'../user/GetUserInfo.aspx' + q", b.Html)
        Assert.Contains("OnShowSendMsgWindow(this, userInfoName)", b.Html)
        Dim card = b.GetPage("user/GetUserInfo.aspx?name=" & Uri.EscapeDataString(name))
        Assert.Contains(name, card)
        Assert.Contains("班主任", card)
        Assert.Contains("10001", card)
        AssertJpeg(b, "user/GetUserImage.aspx?name=" & Uri.EscapeDataString(name))
    End Sub

    <Fact>
    Public Sub NoteIsSentReadRepliedAndDeleted()
        ' Two browsers keep two separate sessions: one sends the note and the other receives and
        ' answers it.
        Dim alice As New Browser(), bob As New Browser()
        Dim a = alice.Register("na")
        Dim bName = bob.NewMember("nb")
        bob.GetPage("user/LookUserMsg.aspx")
        Assert.Contains("'../user/SendMsg.aspx?name=' + encodeURIComponent(name)", bob.Html)
        bob.GetPage("user/SendMsg.aspx?name=" & Uri.EscapeDataString(a))
        bob.PostBack(Fields("TextBox1", "周末开会", "Button1", "发送"))
        Assert.Contains("alert('发送成功！')", bob.Html)

        alice.Login(a)
        alice.GetPage("user/LookUserMsg.aspx")
        ' 消息(1) counts the one note waiting for the recipient. The reply link must be addressed to
        ' the sender's name.
        Assert.Contains("消息(1)", alice.Html)
        Assert.Contains("周末开会", alice.Html)
        Assert.Contains("OnShowSendMsgWindow( this,'" & bName & "' )", alice.Html)
        alice.GetPage("user/SendMsg.aspx?name=" & Uri.EscapeDataString(bName))
        alice.PostBack(Fields("TextBox1", "收到", "Button1", "发送"))
        ' The reply is checked in usermsg as a row addressed to the first sender (姓名) and written
        ' by the recipient (发送者).
        Assert.Equal(1L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM usermsg WHERE [姓名] = @p0 AND [发送者] = @p1 AND [消息] = '收到'", bName, a))

        alice.GetPage("user/LookUserMsg.aspx")
        ' Takes the control name from the first __doPostBack call whose target ends in
        ' LinkButton1. The quotes around it are HTML-encoded as &#39;.
        alice.PostBack(Nothing, Regex.Match(alice.Html, "__doPostBack\(&#39;([^&]*LinkButton1)&#39;").Groups(1).Value)
        Assert.Contains("删除成功！", alice.Html)
        Assert.Equal(0L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM usermsg WHERE [姓名] = @p0", a))
        alice.GetPage("user/UserInfo.aspx")
        Assert.Contains("消息(0)", alice.Html)
    End Sub

    <Fact>
    Public Sub NotesGoOnlyToMembersWithTextAndListOnlyOwnOnes()
        Dim b As New Browser()
        Dim name = b.NewMember("ns")
        ' Whitespace-only text counts as empty and is refused before anything is sent.
        b.GetPage("user/SendMsg.aspx?name=" & name)
        b.PostBack(Fields("TextBox1", "   ", "Button1", "发送"))
        Assert.Contains("alert('请输入纸条内容！')", b.Html)
        ' Uses a name that no member has. The count below shows that neither refused send wrote a
        ' row.
        b.GetPage("user/SendMsg.aspx?name=" & Browser.UniqueName("nobody"))
        b.PostBack(Fields("TextBox1", "你好", "Button1", "发送"))
        Assert.Contains("alert('没有此用户！')", b.Html)
        Assert.Equal(0L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM usermsg WHERE [发送者] = @p0", name))

        Dim other = Browser.UniqueName("other")
        ' Inserts a note addressed to another user but sent by this member. The list must show
        ' only notes addressed to the viewer, so this one stays hidden.
        Browser.Sql("ShiTi.db", "INSERT INTO usermsg ([姓名], [发送者], [消息], [日期]) VALUES (@p0, @p1, @p2, '2026-01-01')", other, name, "给别人的" & other)
        b.GetPage("user/LookUserMsg.aspx")
        Assert.DoesNotContain("给别人的" & other, b.Html)
    End Sub

    <Fact>
    Public Sub AdminUnlocksAndDeletesAMember()
        Dim b As New Browser()
        Dim target = b.Register("00lk")
        Dim t As New Browser()
        ' After five wrong passwords, even the right one is refused, which shows the account is
        ' locked out.
        For i = 1 To 5
            Assert.False(t.TryLogin(target, "wrong123"))
        Next
        Assert.False(t.TryLogin(target))
        Dim admin = b.Register("00ad")
        Browser.MakeAdmin(admin)
        b.Login(admin)
        b.GetPage("admin/LookAllUser.aspx")
        Assert.Contains("Business.WebService.UnLockUser(name,", b.Html)
        Assert.Contains("Business.WebService.DeleteUser(name,", b.Html)
        Assert.Contains("function OnShowUserInfo(", b.Html)
        Assert.Contains("onclick=""UnLockUser('" & target & "')""", b.Html)
        ' The admin's own row offers no delete link.
        Assert.DoesNotContain("DeleteUser('" & admin & "')", b.Html)
        ' The service call can leave other content in the browser, so this page and URL are put
        ' back before the grid postback that re-renders it from the database.
        Dim page = b.Html, url = b.Url

        Assert.Equal("true", Service(b, "UnLockUser", target))
        b.Html = page : b.Url = url
        b.PostBack(Nothing, Cp & "ASPxGridView1")
        Assert.DoesNotContain("UnLockUser('" & target & "')", b.Html)
        ' Once unlocked, a wrong password still fails and the right one logs in.
        Assert.False(t.TryLogin(target, "wrong123"))
        Assert.True(t.TryLogin(target))

        page = b.Html
        ' Deleting removes the member from both stores: the membership Users table and the [user]
        ' table.
        Assert.Equal("true", Service(b, "DeleteUser", target))
        b.Html = page : b.Url = url
        b.PostBack(Nothing, Cp & "ASPxGridView1")
        Assert.DoesNotContain("OnShowUserInfo(this,'" & target & "')", b.Html)
        Assert.Equal(0L, Browser.Sql("aspnetdb.sqlite", "SELECT COUNT(*) FROM Users WHERE Username = @p0", target))
        Assert.Equal(0L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [user] WHERE [姓名] = @p0", target))
    End Sub

    <Fact>
    Public Sub RightPasswordResetsTheCountOfWrongOnes()
        Dim b As New Browser()
        Dim name = b.Register("cnt")
        ' Four wrong tries stay one short of the five that locked the account above. The right
        ' password then resets the count, so four more still leave IsLockedOut at 0.
        For i = 1 To 4
            Assert.False(b.TryLogin(name, "wrong123"))
        Next
        Assert.True(b.TryLogin(name))
        For i = 1 To 4
            Assert.False(b.TryLogin(name, "wrong123"))
        Next
        Assert.Equal(0L, Browser.Sql("aspnetdb.sqlite", "SELECT IsLockedOut FROM Users WHERE Username = @p0", name))
        Assert.True(b.TryLogin(name))
    End Sub

    <Fact>
    Public Sub MemberAdminIsForAdminsAndKnownMembersOnly()
        Dim b As New Browser()
        b.NewMember("plain")
        ' A plain member is sent to Login.aspx instead of the admin page.
        b.GetPage("admin/LookAllUser.aspx")
        Assert.EndsWith("/Login.aspx", b.Url)
        Dim nobody = Browser.UniqueName("nobody")
        ' Unknown names make both services reply false.
        Assert.Equal("false", Service(b, "UnLockUser", nobody))
        Assert.Equal("false", Service(b, "DeleteUser", nobody))
        Dim other = New Browser().Register("kept")
        Browser.Sql("aspnetdb.sqlite", "UPDATE Users SET IsLockedOut = 1 WHERE Username = @p0", other)
        ' An existing locked user is tried by the plain member and by an anonymous browser. The
        ' checks below show the user is still locked and still present.
        For Each caller In {b, New Browser()}
            Assert.Equal("false", Service(caller, "UnLockUser", other))
            Assert.Equal("false", Service(caller, "DeleteUser", other))
        Next
        Assert.Equal(1L, Browser.Sql("aspnetdb.sqlite", "SELECT IsLockedOut FROM Users WHERE Username = @p0", other))
        Assert.Equal(1L, Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [user] WHERE [姓名] = @p0", other))
    End Sub
End Class
