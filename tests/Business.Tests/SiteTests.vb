Imports System.Net
Imports System.Net.Http
Imports Xunit

' Drives the running site (./site.sh start) over HTTP on 127.0.0.1:8080, as a browser would.
Public Class SiteTests
    Private Shared ReadOnly Client As New HttpClient() With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}

    Private Shared Function GetPage(url As String) As String
        Dim res = Client.GetAsync(url).Result
        Assert.Equal(HttpStatusCode.OK, res.StatusCode)
        Return res.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub TestPageShowsTheTime()
        Dim m = Text.RegularExpressions.Regex.Match(GetPage("test.aspx"), "id=""Label1""[^>]*>([^<]+)<")
        Assert.True(m.Success)
        ' The page is output-cached for 60 seconds.
        Dim shown = TimeSpan.Parse(DateTime.Parse(m.Groups(1).Value).ToString("HH:mm:ss"))
        Dim lag = (DateTime.Now.TimeOfDay - shown).TotalSeconds
        Assert.InRange(If(lag < -43200, lag + 86400, lag), -5, 65)
    End Sub

    <Fact>
    Public Sub MessagePageShowsTitleAndMessageEncoded()
        Dim html = GetPage("Message.aspx?title=" & Uri.EscapeDataString("标题 T & 1") & "&errormsg=" & Uri.EscapeDataString("消息 E & 2"))
        Assert.Contains("标题 T &amp; 1", html)
        Assert.Contains("消息 E &amp; 2", html)
        Assert.DoesNotContain("T & 1", html)
    End Sub

    <Fact>
    Public Sub ErrorPageAnswers()
        Assert.Contains("<form", GetPage("ErrorMsg.aspx"))
    End Sub
End Class
