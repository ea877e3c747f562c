' J4: ~/test.aspx, ~/Message.aspx and ~/ErrorMsg.aspx through the running site.
Public Class SiteTests
    <Fact>
    Public Sub TestPageShowsTheTime()
        Dim m = Regex.Match(New Browser().GetPage("test.aspx"), "id=""Label1""[^>]*>([^<]+)<")
        Assert.True(m.Success)
        ' The page is output-cached for 60 seconds.
        Dim lag = (DateTime.Now.TimeOfDay - DateTime.Parse(m.Groups(1).Value).TimeOfDay).TotalSeconds
        Assert.InRange(If(lag < -43200, lag + 86400, lag), -5, 65)
    End Sub

    <Fact>
    Public Sub MessagePageShowsTitleAndMessageEncoded()
        ' Both values contain &, so the page must HTML-encode them, and the raw "T & 1" must not
        ' appear.
        Dim html = New Browser().GetPage("Message.aspx?title=" & Uri.EscapeDataString("标题 T & 1") & "&errormsg=" & Uri.EscapeDataString("消息 E & 2"))
        Assert.Contains("标题 T &amp; 1", html)
        Assert.Contains("消息 E &amp; 2", html)
        Assert.DoesNotContain("T & 1", html)
    End Sub

    <Fact>
    Public Sub ErrorPageAnswers()
        Assert.Contains("<form", New Browser().GetPage("ErrorMsg.aspx"))
    End Sub
End Class
