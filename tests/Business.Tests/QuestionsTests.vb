Imports System.Text.RegularExpressions
Imports System.Xml.Linq

' Members shared by the questions tests (registering is slow). Fresh opens the edit page only
' after its test has stored questions: the page is output-cached for each member.
Public Class QuestionsMembers
    ''' <summary>
    ''' Used by most tests in this class, which add questions and favourites under this name.
    ''' </summary>
    Public ReadOnly Member As String
    ''' <summary>
    ''' Only ScopeListsRefillFromEarlierQuestions uses this name, so its first request of the edit
    ''' page comes after its own SaveDoc posts.
    ''' </summary>
    Public ReadOnly Fresh As String

    ''' <summary>
    ''' xUnit builds this once for QuestionsTests and passes the same instance to each test's
    ''' constructor. One Browser registers both names.
    ''' </summary>
    Public Sub New()
        Dim b As New Browser()
        Member = b.Register("qm")
        Fresh = b.Register("qf")
    End Sub
End Class

' Questions (J14-J16): adding one in ~/user/ShiTiEdit.aspx, whose script posts it to
' ~/user/SaveDoc.aspx; browsing them in ~/user/LookShiTi.aspx with the documents popup
' (~/user/GetDoc.aspx, ~/user/ReWriteShiti.aspx); the favourites (~/user/ShitiIdListToFolder.aspx,
' ~/user/LookShiTiFolder.aspx).
Public Class QuestionsTests
    Implements IClassFixture(Of QuestionsMembers)

    ''' <summary>
    ''' ASP.NET gives this prefix to the names of controls inside the master page's
    ''' ContentPlaceHolder1. Posted field names and event targets below are built from it.
    ''' </summary>
    Private Const Cp As String = "ctl00$ContentPlaceHolder1$"
    ''' <summary>
    ''' The grid inside LookShiTiAll1. Its filter-row fields are Grid &amp; "$f&lt;n&gt;" and its
    ''' editor fields Grid &amp; "$e&lt;n&gt;". It is the event target for the FILTER, EDIT, UPD and
    ''' DEL postbacks below.
    ''' </summary>
    Private Const Grid As String = Cp & "LookShiTiAll1$ASPxGridView1"
    Private ReadOnly Members As QuestionsMembers

    Public Sub New(members As QuestionsMembers)
        Me.Members = members
    End Sub

    ' JavaScript's escape(), which the edit page's script applies to each field it posts.
    Private Shared Function JsEscape(s As String) As String
        Dim sb As New Text.StringBuilder()
        For Each c As Char In s
            ' Only ASCII letters, digits and @*_+-./ pass unchanged. The AscW < 128 test comes
            ' first because Char.IsLetterOrDigit alone would also pass non-ASCII letters. For
            ' example, "a b" becomes "a%20b".
            If AscW(c) < 128 AndAlso (Char.IsLetterOrDigit(c) OrElse "@*_+-./".Contains(c)) Then
                sb.Append(c)
            ElseIf AscW(c) < 256 Then
                ' Other characters below 256 become %XX in two hex digits, for example '(' gives
                ' %28.
                sb.Append("%" & AscW(c).ToString("X2"))
            Else
                ' Characters above 255 take the %uXXXX form, for example '中' gives %u4E2D. Each
                ' UTF-16 unit is handled on its own, so a surrogate pair yields two %u groups.
                sb.Append("%u" & AscW(c).ToString("X4"))
            End If
        Next
        Return sb.ToString()
    End Function

    ' Posts a question to SaveDoc.aspx as the edit page's script does through the framer: the
    ' escaped fields, then the question and answer documents (none when Nothing). Gives the answer.
    Private Shared Function SaveDoc(b As Browser, scope As String(), tiXing As String, laiYuan As String, ask As Byte(), answer As Byte()) As String
        Dim form As New MultipartFormDataContent()
        ' The nine values pair by index with the names on the next line: the four scopes, the
        ' question type, a fixed 3 for nandu, the source, and fixed texts for zhishidian and
        ' miaoshu. scope needs at least four items.
        Dim values = {scope(0), scope(1), scope(2), scope(3), tiXing, "3", laiYuan, "知识点", "描述"}
        Dim names = {"fanwei1", "fanwei2", "fanwei3", "fanwei4", "tixing", "nandu", "laiyuan", "zhishidian", "miaoshu"}
        For i = 0 To names.Length - 1
            ' Each field is escaped as the client script does.
            ' EditPageSubmitsAQuestionThroughSaveDoc checks that the stored row holds the
            ' unescaped text, spaces and parentheses included.
            form.Add(New StringContent(JsEscape(values(i))), names(i))
        Next
        ' Each document part is named ask or answer with a .doc file name. Leaving out both is how
        ' SaveDocWithoutDocumentsAnswersMinusOneAndStoresNothing gets the -1 answer.
        If ask IsNot Nothing Then form.Add(New ByteArrayContent(ask), "ask", "Document.doc")
        If answer IsNot Nothing Then form.Add(New ByteArrayContent(answer), "answer", "Document.doc")
        b.Send(New HttpRequestMessage(HttpMethod.Post, "user/SaveDoc.aspx") With {.Content = form})
        ' Returns whatever text the page answered with, read from b.Html after the post, for
        ' example OK or -1.
        Return b.Html
    End Function

    ' A [shiti] row as SaveDoc leaves it; gives its ID.
    Private Shared Function NewQuestion(owner As String, fanwei1 As String, tiXing As String) As Long
        ' Writes the row straight into ShiTi.db, so the [添加试题数] counter is left alone. 范围2-4 and
        ' 来源 are fixed, and 难度 is '2', which MyQuestions checks survives an update. The documents
        ' are the UTF-8 bytes of "ask " or "answer " plus fanwei1, which ViewsAndReplaces reads
        ' back. last_insert_rowid() in the same batch returns the new ID.
        Return CLng(Browser.Sql("ShiTi.db", "INSERT INTO [shiti] ([添加者],[范围1],[范围2],[范围3],[范围4],[题型],[难度],[来源],[问题],[答案],[添加日期]) " &
            "VALUES (@p0,@p1,'一年级','语文','人教版',@p2,'2','课本',@p3,@p4,@p5); SELECT last_insert_rowid()",
            owner, fanwei1, tiXing, Text.Encoding.UTF8.GetBytes("ask " & fanwei1), Text.Encoding.UTF8.GetBytes("answer " & fanwei1), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")))
    End Function

    ' The items that a combo box's client object lists (dxCreate ... items:[['text','value'],...]).
    Private Shared Function Items(html As String, id As String) As List(Of String)
        ' [^']* lets any prefix come before id in the client object's name. Group 1 runs up to the
        ' first ]] that closes the items array. For items:[['a','1'],['b','2']] it holds
        ' "['a','1'],['b','2'".
        Dim list = Regex.Match(html, "dxCreate\('List','[^']*" & id & "'.*?items:\[(.*?)\]\]").Groups(1).Value
        ' Takes the first quoted string of each pair, the display text, so the example above gives
        ' a and b. A failed match leaves an empty string and so an empty list.
        Return Regex.Matches(list, "\['([^']*)'").Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' Casts the single value from Browser.Sql to bytes, for the BLOB columns [问题] and [答案].
    ''' </summary>
    Private Shared Function Bytes(dbFile As String, text As String, ParamArray values() As Object) As Byte()
        Return CType(Browser.Sql(dbFile, text, values), Byte())
    End Function

    ''' <summary>
    ''' Row keys in page order. Callers sort them before comparing wherever the grid order isn't
    ''' under test.
    ''' </summary>
    Private Shared Function Rows(html As String) As List(Of String)
        Return Regex.Matches(html, "data-k=""(\d+)""").Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' Matches only bare &lt;th&gt; cells whose text contains no markup. The tests use it to see
    ''' whether the 删除 and 编辑 columns are shown.
    ''' </summary>
    Private Shared Function Headers(html As String) As List(Of String)
        Return Regex.Matches(html, "<th>([^<]*)</th>").Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' The row's index on the current page, taken from the data-vi that sits just before its
    ''' data-k. Gives "" when the row isn't on the page, so EDIT| or DEL| would then carry no index.
    ''' </summary>
    Private Shared Function VisibleIndex(html As String, id As Long) As String
        Return Regex.Match(html, "data-vi=""(\d+)"" data-k=""" & id & """").Groups(1).Value
    End Function

    <Fact>
    Public Sub EditPageSubmitsAQuestionThroughSaveDoc()
        Dim b = Browser.LoggedIn(Members.Member)
        Dim html = b.GetPage("user/ShiTiEdit.aspx")
        ' The page's type list and level count come from this file, so the test compares against
        ' the same file rather than fixed values.
        Dim info = XDocument.Load(IO.Path.Combine(Browser.SiteRoot, "App_Data", "shitiInfo.xml"))
        ' The option values of the tixing select, in page order. Assert.Equal compares whole
        ' sequences, so both order and count must match the type elements.
        Dim types = Regex.Matches(Regex.Match(html, "name=""" & Regex.Escape(Cp) & "ASPxComboBox_tixing"".*?</select>").Value, "<option value=""([^""]*)""").Select(Function(m) m.Groups(1).Value)
        Assert.Equal(info.Descendants("type").Select(Function(t) t.Value), types)
        ' The nandu select must offer exactly as many options as the number in the first level
        ' element.
        Assert.Equal(CInt(info.Descendants("level").First().Value), Regex.Matches(Regex.Match(html, "name=""" & Regex.Escape(Cp) & "ASPxComboBox_nandu"".*?</select>").Value, "<option").Count)
        Assert.Contains("<div id=""DSOFramer1""", html)
        Assert.Contains("<div id=""DSOFramer2""", html)
        ' The page's script posts through the first framer to SaveDoc.aspx, and the SaveDoc helper
        ' imitates that post.
        Assert.Contains("msg=$get('DSOFramer1').HttpPost(str+'/SaveDoc.aspx');", html)
        ' The script path is read from the page, and its leading ../ is dropped so it is requested
        ' from the site root.
        Assert.True(b.GetBytes(Regex.Match(html, "src=""\.\./(DSOFramer/dsoframer\.js)""").Groups(1).Value).IsSuccessStatusCode)

        ' The counter is read before the post, because one successful SaveDoc must raise it by
        ' exactly one.
        Dim before = CLng(Browser.Sql("ShiTi.db", "SELECT [添加试题数] FROM [user] WHERE [姓名] = @p0", Members.Member))
        ' A unique 范围1 lets the SELECTs below find only this row.
        Dim stage = Browser.UniqueName("小学")
        Assert.Equal("OK", SaveDoc(b, {stage, "三年级", "语文 (上)", "人教版"}, "填空题", "课本 第1页", {1, 2, 3}, {4, 5}))
        ' The row keeps the logged-in name as 添加者 and the unescaped field texts. 难度 3 and the
        ' fixed 知识点 and 描述 come from the SaveDoc helper.
        Assert.Equal(Members.Member & "|三年级|语文 (上)|人教版|填空题|3|课本 第1页|知识点|描述",
            CStr(Browser.Sql("ShiTi.db", "SELECT [添加者]||'|'||[范围2]||'|'||[范围3]||'|'||[范围4]||'|'||[题型]||'|'||[难度]||'|'||[来源]||'|'||[知识点]||'|'||[描述] FROM [shiti] WHERE [范围1] = @p0", stage)))
        ' Both documents are stored byte for byte as posted.
        Assert.Equal(New Byte() {1, 2, 3}, Bytes("ShiTi.db", "SELECT [问题] FROM [shiti] WHERE [范围1] = @p0", stage))
        Assert.Equal(New Byte() {4, 5}, Bytes("ShiTi.db", "SELECT [答案] FROM [shiti] WHERE [范围1] = @p0", stage))
        Assert.Equal(before + 1, CLng(Browser.Sql("ShiTi.db", "SELECT [添加试题数] FROM [user] WHERE [姓名] = @p0", Members.Member)))
    End Sub

    <Fact>
    Public Sub SaveDocWithoutDocumentsAnswersMinusOneAndStoresNothing()
        Dim b = Browser.LoggedIn(Members.Member)
        Dim before = CLng(Browser.Sql("ShiTi.db", "SELECT [添加试题数] FROM [user] WHERE [姓名] = @p0", Members.Member))
        Dim stage = Browser.UniqueName("空")
        ' Without either document the page answers -1. The checks below confirm that no row was
        ' written and the counter is unchanged.
        Assert.Equal("-1", SaveDoc(b, {stage, "a", "b", "c"}, "选择题", "", Nothing, Nothing))
        Assert.Equal(0L, CLng(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [shiti] WHERE [范围1] = @p0", stage)))
        Assert.Equal(before, CLng(Browser.Sql("ShiTi.db", "SELECT [添加试题数] FROM [user] WHERE [姓名] = @p0", Members.Member)))
    End Sub

    ' Each scope list offers the values that earlier questions hold under the scopes chosen above it.
    <Fact>
    Public Sub ScopeListsRefillFromEarlierQuestions()
        Dim b = Browser.LoggedIn(Members.Fresh)
        Dim stage = Browser.UniqueName("初中")
        Dim other = Browser.UniqueName("高中")
        ' Three questions in two stages. Within stage, the two differ at every lower level, so
        ' each narrowing step below can be seen.
        Assert.Equal("OK", SaveDoc(b, {stage, "七年级", "数学", "人教版"}, "选择题", "", {1}, {2}))
        Assert.Equal("OK", SaveDoc(b, {stage, "八年级", "物理", "苏教版"}, "判断题", "", {1}, {2}))
        Assert.Equal("OK", SaveDoc(b, {other, "高一", "化学", "北师版"}, "选择题", "", {1}, {2}))

        ' This member's first request of the edit page, so the response is built after the three
        ' posts and fanwei1 must list both new stages.
        Dim html = b.GetPage("user/ShiTiEdit.aspx")
        Assert.Contains(stage, Items(html, "fanwei1"))
        Assert.Contains(other, Items(html, "fanwei1"))
        ' Choosing a value posts back with that combo as the event target. fanwei2 must then hold
        ' exactly 七年级 and 八年级 in this order, without 高一 from the other stage.
        html = b.PostBack(New Dictionary(Of String, String) From {{Cp & "ASPxComboBox_fanwei1", stage}}, Cp & "ASPxComboBox_fanwei1")
        Assert.Equal({"七年级", "八年级"}, Items(html, "fanwei2"))
        ' Each lower list narrows on the choices above it: under 八年级 only 物理 remains, and under 物理
        ' only 苏教版.
        html = b.PostBack(New Dictionary(Of String, String) From {{Cp & "ASPxComboBox_fanwei2", "八年级"}}, Cp & "ASPxComboBox_fanwei2")
        Assert.Equal({"物理"}, Items(html, "fanwei3"))
        html = b.PostBack(New Dictionary(Of String, String) From {{Cp & "ASPxComboBox_fanwei3", "物理"}}, Cp & "ASPxComboBox_fanwei3")
        Assert.Equal({"苏教版"}, Items(html, "fanwei4"))
    End Sub

    ' All questions, grouped by scope, filtered in the grid's filter row; the document links tell
    ' the popup whether the member added the question (only then can it be saved).
    <Fact>
    Public Sub LookShiTiListsGroupsAndFiltersAllQuestions()
        Dim b = Browser.LoggedIn(Members.Member)
        ' A unique 题型 lets the filter row pick out only this test's questions among everything
        ' else in the table.
        Dim tiXing = Browser.UniqueName("题型")
        Dim otherName = Browser.UniqueName("other")
        Dim stage = Browser.UniqueName("学段")
        Dim mine = NewQuestion(Members.Member, stage, tiXing)
        Dim others = NewQuestion(otherName, Browser.UniqueName("学段"), tiXing)
        ' others2 has the same owner as others but a different type, so the 题型 filter drops it
        ' while the owner filter keeps it.
        Dim others2 = NewQuestion(otherName, Browser.UniqueName("学段"), "选择题")

        Dim html = b.GetPage("user/LookShiTi.aspx")
        Assert.Contains("function OnGridSelectionChanged()", html)
        Assert.Contains("function ShowWordContent(el, flage, id, bIsOwner)", html)
        ' A FILTER postback with the type in field f7 must return exactly mine and others. Both
        ' sides are sorted before comparing.
        html = b.PostBack(New Dictionary(Of String, String) From {{Grid & "$f7", tiXing}}, Grid, "FILTER")
        Assert.Equal({mine, others}.Select(Function(i) i.ToString()).OrderBy(Function(s) s), Rows(html).OrderBy(Function(s) s))
        ' The group row for mine's 范围1 counts one question.
        Assert.Contains(": " & stage & " (1)</td>", html)
        ' ShowWordContent's last argument is True for the member's own question and False for
        ' another member's.
        Assert.Contains("ShowWordContent(this,'ask','" & mine & "','True')", html)
        Assert.Contains("ShowWordContent(this,'answer','" & others & "','False')", html)

        ' Clearing f7 and filtering f2 by owner returns both of that owner's questions whatever
        ' their type.
        html = b.PostBack(New Dictionary(Of String, String) From {{Grid & "$f2", otherName}, {Grid & "$f7", ""}}, Grid, "FILTER")
        Assert.Equal({others, others2}.Select(Function(i) i.ToString()).OrderBy(Function(s) s), Rows(html).OrderBy(Function(s) s))
    End Sub

    ' "我的试题" shows only the member's questions with edit and delete, and keeps that mode on the
    ' postbacks that edit and delete them.
    <Fact>
    Public Sub MyQuestionsKeepEditAndDeleteAcrossPostbacks()
        Dim b = Browser.LoggedIn(Members.Member)
        Dim mine = NewQuestion(Members.Member, Browser.UniqueName("学段"), "选择题")
        Dim gone = NewQuestion(Members.Member, Browser.UniqueName("学段"), "选择题")
        Dim others = NewQuestion(Browser.UniqueName("other"), Browser.UniqueName("学段"), "选择题")
        b.GetPage("user/LookShiTi.aspx")
        ' The default view of all questions has no 删除 column.
        Assert.DoesNotContain("删除", Headers(b.Html))
        ' A NavBar postback with argument 0_1 switches the grid to the member's own questions
        ' only.
        Dim html = b.PostBack(Nothing, Cp & "ASPxNavBar1", "0_1")
        Assert.Contains(mine.ToString(), Rows(html))
        Assert.DoesNotContain(others.ToString(), Rows(html))
        Assert.Contains("删除", Headers(html))

        ' EDIT takes the row's visible index on the current page, not its ID.
        html = b.PostBack(Nothing, Grid, "EDIT|" & VisibleIndex(html, mine))
        Assert.Contains("编辑", Headers(html))
        ' Collects each select's name with its selected option, so the update posts the editor's
        ' current values. Regex's default . stops at line breaks, so the option must be on the
        ' same line as its select.
        Dim fields = Regex.Matches(html, "<select name=""([^""]+)"">.*?<option value=""([^""]*)"" selected").ToDictionary(Function(m) m.Groups(1).Value, Function(m) m.Groups(2).Value)
        ' Finds the editor field for 来源 by the value 课本 that NewQuestion stored.
        Dim source = Regex.Match(html, "name=""(" & Regex.Escape(Grid) & "\$e\d+)"" value=""课本""").Groups(1).Value
        fields(source) = "练习册"
        ' UPD saves the change: 来源 becomes 练习册 while 添加者 and 难度 '2' stay. The absence of others
        ' shows the own-questions mode held across the postback.
        html = b.PostBack(fields, Grid, "UPD")
        Assert.Equal(Members.Member & "|练习册|2", CStr(Browser.Sql("ShiTi.db", "SELECT [添加者]||'|'||[来源]||'|'||[难度] FROM [shiti] WHERE [ID] = @p0", mine)))
        Assert.DoesNotContain(others.ToString(), Rows(html))

        ' gone is found by its index in the page returned by the update. After deleting it, mine
        ' and the 删除 column remain, so the mode held again.
        html = b.PostBack(Nothing, Grid, "DEL|" & VisibleIndex(html, gone))
        Assert.Equal(0L, CLng(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [shiti] WHERE [ID] = @p0", gone)))
        Assert.Contains(mine.ToString(), Rows(html))
        Assert.Contains("删除", Headers(html))
    End Sub

    ' The popup shows a document through GetDoc.aspx and saves a changed one through ReWriteShiti.aspx.
    <Fact>
    Public Sub ViewsAndReplacesAQuestionDocument()
        Dim b = Browser.LoggedIn(Members.Member)
        Dim stage = Browser.UniqueName("学段")
        Dim id = NewQuestion(Members.Member, stage, "选择题")
        Dim html = b.GetPage("user/LookShiTi.aspx")
        Assert.Contains("DSOFramer('WordFramer').Open('../user/GetDoc.aspx?id=' + id + '&flage=' + flage);", html)
        Assert.Contains("f.HttpPost('../user/ReWriteShiti.aspx?ID=' + wordDocId + '&flage=' + wordDocFlage)", html)
        ' GetDoc returns the stored 问题 bytes for flage=ask, which NewQuestion set to "ask " plus
        ' stage.
        Assert.Equal("ask " & stage, b.GetBytes("user/GetDoc.aspx?id=" & id & "&flage=ask").Content.ReadAsStringAsync().Result)

        ' A doc part posted with flage=answer replaces only 答案. The asserts check that 问题 keeps
        ' its text and that 修改日期 is set.
        b.Send(New HttpRequestMessage(HttpMethod.Post, "user/ReWriteShiti.aspx?ID=" & id & "&flage=answer") With {
            .Content = New MultipartFormDataContent() From {{New ByteArrayContent({7, 8, 9}), "doc", "Document.doc"}}})
        Assert.Contains("OK", b.Html)
        Assert.Equal(New Byte() {7, 8, 9}, Bytes("ShiTi.db", "SELECT [答案] FROM [shiti] WHERE [ID] = @p0", id))
        Assert.Equal("ask " & stage, Text.Encoding.UTF8.GetString(Bytes("ShiTi.db", "SELECT [问题] FROM [shiti] WHERE [ID] = @p0", id)))
        Assert.NotNull(Browser.Sql("ShiTi.db", "SELECT [修改日期] FROM [shiti] WHERE [ID] = @p0", id))
    End Sub

    <Fact>
    Public Sub DocumentAndFolderPagesRefuseMissingParameters()
        Dim b = Browser.LoggedIn(Members.Member)
        ' GetDoc without flage, and ShitiIdListToFolder without action, each answer 500 with their
        ' own message text.
        Dim res = b.GetBytes("user/GetDoc.aspx?id=1")
        Assert.Equal(HttpStatusCode.InternalServerError, res.StatusCode)
        Assert.Contains("非法获取文档！", res.Content.ReadAsStringAsync().Result)
        res = b.GetBytes("user/ShitiIdListToFolder.aspx?list=1")
        Assert.Equal(HttpStatusCode.InternalServerError, res.StatusCode)
        Assert.Contains("违法操作，没有设置 idlist and action 的相关参数！", res.Content.ReadAsStringAsync().Result)
    End Sub

    ' Selected questions go into the favourites once each; the folder page lists them, removes one
    ' and clears them all.
    <Fact>
    Public Sub FavouritesAddListRemoveAndClear()
        Dim b = Browser.LoggedIn(Members.Member)
        Dim first = NewQuestion(Members.Member, Browser.UniqueName("学段"), "选择题")
        ' An owner name containing a quote and markup, used to check how the folder page encodes
        ' names.
        Dim other = Browser.UniqueName("o'<i>")
        Dim second = NewQuestion(other, Browser.UniqueName("学段"), "填空题")
        Assert.Contains("'../user/ShitiIdListToFolder.aspx?action=add&list=' + list", b.GetPage("user/LookShiTi.aspx"))
        ' Clearing first makes the stored list start empty for this test.
        Assert.Equal("True", b.GetPage("user/ShitiIdListToFolder.aspx?action=clear"))
        Assert.Equal("True", b.GetPage("user/ShitiIdListToFolder.aspx?action=add&list=" & first & "," & second))
        ' Adding first a second time leaves [收藏夹] unchanged. IDs are kept once each,
        ' comma-separated, in the order they were added.
        Assert.Equal("True", b.GetPage("user/ShitiIdListToFolder.aspx?action=add&list=" & first))
        Assert.Equal(first & "," & second, CStr(Browser.Sql("ShiTi.db", "SELECT [收藏夹] FROM [user] WHERE [姓名] = @p0", Members.Member)))

        Dim html = b.GetPage("user/LookShiTiFolder.aspx")
        Assert.Contains("onclick=""ShiTiFolder('del')""", html)
        ' Sorted numerically, since the folder page's row order isn't under test.
        Assert.Equal({first.ToString(), second.ToString()}, Rows(html).OrderBy(Function(s) CLng(s)))
        ' The name reaches onclick with ' written as \' and then HTML-encoded, and the raw name
        ' must not appear anywhere.
        Assert.Contains("OnShowUserInfo(this,'" & WebUtility.HtmlEncode(other.Replace("'", "\'")) & "')", html)
        Assert.DoesNotContain(other, html)
        ' Deleting first leaves only second. Clearing then leaves no rows, and the page shows 无数据.
        Assert.Equal("True", b.GetPage("user/ShitiIdListToFolder.aspx?action=del&list=" & first))
        Assert.Equal({second.ToString()}, Rows(b.GetPage("user/LookShiTiFolder.aspx")))
        Assert.Equal("True", b.GetPage("user/ShitiIdListToFolder.aspx?action=clear"))
        html = b.GetPage("user/LookShiTiFolder.aspx")
        Assert.Empty(Rows(html))
        Assert.Contains("无数据", html)
    End Sub
End Class
