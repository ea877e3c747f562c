Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A browser session on the running site (./site.sh start, http://127.0.0.1:8080/): its own
' cookies, GETs, WebForms postbacks that carry the page's hidden fields, multipart posts and the
' web service's JSON calls; plus direct access to the site's databases for seeding and checks.
Public Class Browser
    Public Shared ReadOnly SiteRoot As String = IO.Path.GetFullPath(IO.Path.Combine(AppContext.BaseDirectory, "../../../../../002_Business/src"))
    Public Shared ReadOnly Base As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private ReadOnly Cookies As New CookieContainer()
    Private ReadOnly Client As HttpClient
    Public Property Html As String = ""
    Public Property Url As String = ""

    Public Sub New()
        Client = New HttpClient(New HttpClientHandler() With {.CookieContainer = Cookies, .AllowAutoRedirect = True}) With {.BaseAddress = New Uri(Base)}
    End Sub

    Public Function Send(req As HttpRequestMessage) As HttpResponseMessage
        Dim res = Client.SendAsync(req).Result
        Url = res.RequestMessage.RequestUri.AbsolutePath
        Html = res.Content.ReadAsStringAsync().Result
        Return res
    End Function

    Public Function GetPage(path As String) As String
        Dim res = Send(New HttpRequestMessage(HttpMethod.Get, path))
        Assert.True(res.IsSuccessStatusCode, path & ": " & CInt(res.StatusCode) & " " & Html)
        Return Html
    End Function

    Public Function GetBytes(path As String) As HttpResponseMessage
        Return Client.GetAsync(path).Result
    End Function

    ' The page's form fields (hidden fields and inputs with a value), overlaid with the given ones.
    Public Function FormFields([overrides] As IDictionary(Of String, String)) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Attr(m.Value, "name")
            Dim type = If(Attr(m.Value, "type"), "text").ToLowerInvariant()
            If name Is Nothing OrElse type = "submit" OrElse type = "button" OrElse type = "image" OrElse type = "file" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not Regex.IsMatch(m.Value, "\bchecked\b", RegexOptions.IgnoreCase) Then Continue For
            fields(name) = WebUtility.HtmlDecode(If(Attr(m.Value, "value"), ""))
        Next
        If [overrides] IsNot Nothing Then
            For Each kv In [overrides]
                fields(kv.Key) = kv.Value
            Next
        End If
        Return fields
    End Function

    ' Posts the current page's form back to its action, with the given fields.
    Public Function PostBack(fields As IDictionary(Of String, String), Optional eventTarget As String = "", Optional eventArgument As String = "") As String
        Dim all = FormFields(fields)
        all("__EVENTTARGET") = eventTarget
        all("__EVENTARGUMENT") = eventArgument
        Dim action = WebUtility.HtmlDecode(If(Attr(Regex.Match(Html, "<form\b[^>]*>", RegexOptions.IgnoreCase).Value, "action"), ""))
        Dim target = New Uri(New Uri(New Uri(Base), Url), action)
        Dim res = Send(New HttpRequestMessage(HttpMethod.Post, target) With {.Content = New FormUrlEncodedContent(all)})
        Assert.True(res.IsSuccessStatusCode, target.ToString() & ": " & CInt(res.StatusCode) & " " & Html)
        Return Html
    End Function

    Public Function PostMultipart(path As String, fields As IDictionary(Of String, String), fileField As String, fileName As String, content As Byte()) As String
        Dim form As New MultipartFormDataContent()
        For Each kv In fields
            form.Add(New StringContent(kv.Value), kv.Key)
        Next
        If fileField IsNot Nothing Then form.Add(New ByteArrayContent(content), fileField, fileName)
        Send(New HttpRequestMessage(HttpMethod.Post, path) With {.Content = form})
        Return Html
    End Function

    ' Calls a method of ~/WebService.asmx as the page's script service proxy does; gives back "d".
    Public Function CallService(method As String, json As String) As String
        Dim res = Send(New HttpRequestMessage(HttpMethod.Post, "WebService.asmx/" & method) With {.Content = New StringContent(json, Text.Encoding.UTF8, "application/json")})
        Assert.True(res.IsSuccessStatusCode, method & ": " & Html)
        Return Text.Json.JsonDocument.Parse(Html).RootElement.GetProperty("d").ToString()
    End Function

    Public Shared Function Attr(tag As String, name As String) As String
        Dim m = Regex.Match(tag, "\b" & name & "\s*=\s*(""([^""]*)""|'([^']*)')", RegexOptions.IgnoreCase)
        Return If(m.Success, m.Groups(2).Value & m.Groups(3).Value, Nothing)
    End Function

    ' Runs SQL on one of the site's SQLite files (ShiTi.db or aspnetdb.sqlite) with @p0.. values.
    Public Shared Function Sql(dbFile As String, text As String, ParamArray values() As Object) As Object
        Using cn As New SqliteConnection("Data Source=" & IO.Path.Combine(SiteRoot, "App_Data", dbFile))
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = text
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Registers a new member (a UniqueName, password "secret123") through WebService.RegisterUser.
    Public Function Register(prefix As String) As String
        Dim name = UniqueName(prefix)
        Dim json = Text.Json.JsonSerializer.Serialize(New With {.username = name, .psd = "secret123", .ask = "q", .answer = "a", .email = name & "@test.cn"})
        Assert.Equal("true", CallService("RegisterUser", json).ToLowerInvariant())
        Return name
    End Function

    ' Logs in through ~/Login.aspx, first marking every member offline (the trial copy refuses a
    ' login while 3 or more are online); True when the site let the member in.
    Public Function TryLogin(name As String, Optional password As String = "secret123") As Boolean
        Sql("aspnetdb.sqlite", "UPDATE Users SET LastActivityDate = '2000-01-01 00:00:00'")
        GetPage("Login.aspx")
        PostBack(New Dictionary(Of String, String) From {{"ctl00$ContentPlaceHolder1$Login1$UserName", name},
            {"ctl00$ContentPlaceHolder1$Login1$Password", password}, {"ctl00$ContentPlaceHolder1$Login1$LoginButton", "登录"}})
        Return Not Url.EndsWith("Login.aspx", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub Login(name As String, Optional password As String = "secret123")
        Assert.True(TryLogin(name, password), "login of " & name & " failed")
    End Sub

    ' A new browser logged in as the member.
    Public Shared Function LoggedIn(name As String) As Browser
        Dim b As New Browser()
        b.Login(name)
        Return b
    End Function

    ' Opens a page while three members are online (registering members while fewer exist), then
    ' marks every member offline again.
    Public Sub GetWhileThreeMembersOnline(path As String)
        While CLng(Sql("aspnetdb.sqlite", "SELECT COUNT(*) FROM Users")) < 3
            Register("o")
        End While
        Try
            Sql("aspnetdb.sqlite", "UPDATE Users SET LastActivityDate = @p0 WHERE pId IN (SELECT pId FROM Users LIMIT 3)", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
            GetPage(path)
        Finally
            Sql("aspnetdb.sqlite", "UPDATE Users SET LastActivityDate = '2000-01-01 00:00:00'")
        End Try
    End Sub

    ' Registers a new member and logs this browser in as it; gives back the name.
    Public Function NewMember(prefix As String) As String
        Dim name = Register(prefix)
        Login(name)
        Return name
    End Function

    ' Makes a member an administrator (role "admin" in aspnetdb.sqlite, as the README says).
    Public Shared Sub MakeAdmin(name As String)
        Sql("aspnetdb.sqlite", "INSERT OR IGNORE INTO UsersInRoles VALUES (@p0, 'admin', '/')", name)
    End Sub

    Public Shared Function UniqueName(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function
End Class
