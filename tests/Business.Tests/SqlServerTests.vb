' The SQL Server stand-in as the pages meet it: an error of the database reaches the page as an
' error (selects, Image/Text inserts read back and update counts are covered by the jobs' tests).
Public Class SqlServerTests
    <Fact>
    Public Sub SqlErrorReachesThePageAsAnError()
        Dim b As New Browser()
        Browser.Sql("ShiTi.db", "ALTER TABLE [user] RENAME TO [user_away]")
        Try
            Dim res = b.Send(New HttpRequestMessage(HttpMethod.Get, "GetHeadPic.aspx?id=" & New Random().Next(100000, 999999)))
            Assert.Equal(HttpStatusCode.InternalServerError, res.StatusCode)
            Assert.Contains("no such table", b.Html)
        Finally
            Browser.Sql("ShiTi.db", "ALTER TABLE [user_away] RENAME TO [user]")
        End Try
    End Sub
End Class
