Imports System.Text.RegularExpressions

' A member and an administrator shared by the papers tests (registering is slow).
Public Class PapersMembers
    Public ReadOnly Member As String
    Public ReadOnly Admin As String

    ''' <summary>
    ''' xUnit creates this fixture once for the test class. One browser registers both accounts, and
    ''' MakeAdmin gives the second one the admin role.
    ''' </summary>
    Public Sub New()
        Dim b As New Browser()
        Member = b.Register("pm")
        Admin = b.Register("pa")
        Browser.MakeAdmin(Admin)
    End Sub
End Class

' Exam papers and question admin (J17-J19): the paper wizard ~/CreateShiJuan.aspx, deleting any
' question in ~/admin/LookAllShiTi.aspx, the question settings in ~/admin/SetShiTiInfo.aspx.
Public Class PapersTests
    Implements IClassFixture(Of PapersMembers)

    Private Const Grid As String = "ctl00$ContentPlaceHolder1$LookShiTiAll1$ASPxGridView1"
    Private Const Info As String = "ctl00$ContentPlaceHolder1$SetUserInfo1$"
    Private ReadOnly Members As PapersMembers

    Public Sub New(members As PapersMembers)
        Me.Members = members
    End Sub

    ' A [shiti] row as SaveDoc leaves it, with text documents; gives its ID.
    Private Shared Function NewQuestion(owner As String, tiXing As String, ask As String, answer As String) As Long
        ' Stores the question and answer text as UTF-8 bytes and the date as text.
        ' last_insert_rowid, run in the same command, returns the new row's ID.
        Return CLng(Browser.Sql("ShiTi.db", "INSERT INTO [shiti] ([添加者],[范围1],[范围2],[范围3],[范围4],[题型],[难度],[问题],[答案],[添加日期]) " &
            "VALUES (@p0,'高中','高一','数学','人教版',@p1,'1',@p2,@p3,@p4); SELECT last_insert_rowid()",
            owner, tiXing, Text.Encoding.UTF8.GetBytes(ask), Text.Encoding.UTF8.GetBytes(answer), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")))
    End Function

    Private Shared Function PaperCount(name As String) As Long
        ' Reads the count of papers produced, which is kept on the member's [user] row.
        Return CLng(Browser.Sql("ShiTi.db", "SELECT [生成试卷数] FROM [user] WHERE [姓名] = @p0", name))
    End Function

    ' Runs the wizard on idList: step 2 sets each listed type's count and score text (types not in
    ' choices keep theirs), step 3 and step 4 post their fields, then Finish. Gives back each
    ' type's total as step 2 listed it, in its order.
    Private Shared Function RunWizard(b As Browser, idList As String, choices As IDictionary(Of String, String()),
                                      step3 As IDictionary(Of String, String), step4 As IDictionary(Of String, String)) As List(Of KeyValuePair(Of String, String))
        ' idList picks the questions. Step 1 has no fields, so it only moves on with Next.
        b.GetPage("CreateShiJuan.aspx?idList=" & idList)
        b.PostBack(New Dictionary(Of String, String) From {{"Wizard1$StartNavigationTemplateContainerID$StartNextButton", "Next"}})
        Dim listed As New List(Of KeyValuePair(Of String, String))
        Dim fields As New Dictionary(Of String, String) From {{"Wizard1$StepNavigationTemplateContainerID$StepNextButton", "Next"}}
        ' Each row in step 2 is four text boxes in a row: type, total, count and score text. The
        ' bound Count - 4 keeps i + 3 in range; with 9 boxes, i takes 0 and 4 and the ninth box is
        ' ignored.
        Dim boxes = Regex.Matches(b.Html, "<input type=""text""[^>]*name=""(Wizard1\$ctl\d+)""[^>]*value=""([^""]*)""")
        For i = 0 To boxes.Count - 4 Step 4 ' a row: type, total, count, score text
            Dim type = boxes(i).Groups(2).Value
            listed.Add(New KeyValuePair(Of String, String)(type, boxes(i + 1).Groups(2).Value))
            ' A type missing from choices posts nothing extra, so it keeps the values the page
            ' gave it.
            If choices.ContainsKey(type) Then
                fields(boxes(i + 2).Groups(1).Value) = choices(type)(0)
                fields(boxes(i + 3).Groups(1).Value) = choices(type)(1)
            End If
        Next
        b.PostBack(fields)
        ' Copies the caller's fields and adds the navigation button. A caller key equal to the
        ' button name would make Add throw.
        b.PostBack(New Dictionary(Of String, String)(step3) From {{"Wizard1$StepNavigationTemplateContainerID$StepNextButton", "Next"}})
        b.PostBack(New Dictionary(Of String, String)(step4) From {{"Wizard1$FinishNavigationTemplateContainerID$FinishButton", "Finish"}})
        Return listed
    End Function

    Private Shared Function PaperLink(html As String) As String
        ' Returns the first link into ShiJuan/, or an empty string when the page offers none.
        Return Regex.Match(html, "href=""(ShiJuan/[^""]+)""").Groups(1).Value
    End Function

    ' The paper (RTF) with its \uN? escapes turned back into characters.
    Private Shared Function PaperText(b As Browser, link As String) As String
        Dim res = b.GetBytes(link)
        Assert.True(res.IsSuccessStatusCode, link)
        Dim rtf = Text.Encoding.Latin1.GetString(res.Content.ReadAsByteArrayAsync().Result)
        Return Regex.Replace(rtf, "\\u(-?\d+)\?", Function(m) ChrW(CInt(m.Groups(1).Value) And &HFFFF))
    End Function

    <Fact>
    Public Sub WizardWritesAPaperThatFollowsTheChoicesAndCountsIt()
        Dim tag = Browser.UniqueName("")
        Dim c1 = NewQuestion(Members.Member, "选择题", "C1Q" & tag, "C1A" & tag)
        Dim c2 = NewQuestion(Members.Member, "选择题", "C2Q" & tag, "C2A" & tag)
        Dim f1 = NewQuestion(Members.Member, "填空题", "F1Q" & tag, "F1A" & tag)
        Dim b = Browser.LoggedIn(Members.Member)
        Dim before = PaperCount(Members.Member)
        ' The ids are listed in the order c2, f1, c1, and one choice question is asked for. The
        ' paper should take C2, the first one in the list.
        Dim listed = RunWizard(b, c2 & "," & f1 & "," & c1,
            New Dictionary(Of String, String()) From {{"选择题", {"1", "SC" & tag}}, {"填空题", {"1", "SF" & tag}}},
            New Dictionary(Of String, String) From {{"Wizard1$ASPxTextBox_Title", "T" & tag}, {"Wizard1$ASPxTextBox_SubTitle", "S" & tag},
                {"Wizard1$ASPxRadioButtonList_Main", "2"}, {"Wizard1$ASPxRadioButtonList_Sub", "2"}},
            New Dictionary(Of String, String) From {{"Wizard1$ASPxCheckBox_DaAn", "C"}, {"Wizard1$ASPxCheckBox_DaTiCa", "C"}})
        ' Two types are listed, with a total of 2 choice questions and 1 fill-in question.
        Assert.Equal(2, listed.Count)
        Assert.Contains(New KeyValuePair(Of String, String)("选择题", "2"), listed)
        Assert.Contains(New KeyValuePair(Of String, String)("填空题", "1"), listed)

        Dim link = PaperLink(b.Html)
        Assert.NotEqual("", link)
        Dim paper = PaperText(b, link)
        ' \page splits the document into the paper, the answers and the answer card.
        Dim parts = paper.Split({"\page"}, StringSplitOptions.None)
        Assert.Equal(3, parts.Length) ' paper, answers, answer card
        Assert.Contains("T" & tag, parts(0))
        Assert.Contains("S" & tag, parts(0))
        ' Sections in the listed order, numbered "1." with the score text; questions "（1）、".
        Dim first = listed(0).Key, firstNote = If(first = "选择题", "SC", "SF") & tag
        Assert.Contains("1." & first & "（" & firstNote & "）", parts(0))
        Assert.Contains("2." & listed(1).Key, parts(0))
        Assert.Contains("（1）、", parts(0))
        ' One choice question: the first in the id list.
        Assert.Contains("C2Q" & tag, parts(0))
        ' C1 must appear nowhere in the document, not only in the paper section.
        Assert.DoesNotContain("C1Q" & tag, paper)
        Assert.Contains("F1Q" & tag, parts(0))
        Assert.Contains("T" & tag & "（答案）", parts(1))
        Assert.Contains("C2A" & tag, parts(1))
        Assert.Contains("F1A" & tag, parts(1))
        Assert.DoesNotContain("C2Q" & tag, parts(1))
        Assert.Contains("T" & tag & "（答题卡）", parts(2))
        Assert.Contains("[A]  [B]  [C]  [D]", parts(2))
        ' Producing a paper adds exactly one to the member's counter.
        Assert.Equal(before + 1, PaperCount(Members.Member))
    End Sub

    <Fact>
    Public Sub WizardWritesNoPaperWithoutAMemberOrWithNothingToProduce()
        Dim tag = Browser.UniqueName("")
        Dim q = NewQuestion(Members.Member, "判断题", "JQ" & tag, "JA" & tag)
        Dim noFields As New Dictionary(Of String, String)
        ' The value "U" clears the paper checkbox and step 4 posts nothing else, so there is
        ' nothing to produce.
        Dim nothingChecked As New Dictionary(Of String, String) From {{"Wizard1$ASPxCheckBox_ShiJuan", "U"}}
        Dim judge As New Dictionary(Of String, String()) From {{"判断题", {"1", "x"}}}

        ' Marks every membership user as long inactive, so other tests' recent logins do not count
        ' as online members while the anonymous browser runs the wizard.
        Browser.Sql("aspnetdb.sqlite", "UPDATE Users SET LastActivityDate = '2000-01-01 00:00:00'")
        Dim anonymous As New Browser()
        ' Without a member, finishing gives the login-timeout alert and no link.
        RunWizard(anonymous, q.ToString(), judge, noFields, New Dictionary(Of String, String))
        Assert.Contains("alert('登录超时，请重新登录！')", anonymous.Html)
        Assert.Equal("", PaperLink(anonymous.Html))

        Dim b = Browser.LoggedIn(Members.Member)
        Dim before = PaperCount(Members.Member)
        RunWizard(b, q.ToString(), judge, noFields, nothingChecked)
        Assert.Equal("", PaperLink(b.Html))
        ' When nothing is produced, the counter stays the same.
        Assert.Equal(before, PaperCount(Members.Member))
    End Sub

    <Fact>
    Public Sub WizardSendsToMessageWhileThreeMembersAreOnline()
        Dim b As New Browser()
        ' The helper opens the page while three members count as online.
        b.GetWhileThreeMembersOnline("CreateShiJuan.aspx?idList=1")
        Assert.EndsWith("/message.aspx", b.Url, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("在线用户数不能超过3人", b.Html)
    End Sub

    <Fact>
    Public Sub AdminDeletesAnyMembersQuestion()
        Dim owner = Browser.UniqueName("po")
        Dim id = NewQuestion(owner, "选择题", "DQ", "DA")
        Dim b = Browser.LoggedIn(Members.Admin)
        b.GetPage("admin/LookAllShiTi.aspx")
        ' The admin narrows the list to the owner's questions in the filter row (column 2 is 添加者).
        Dim fields As New Dictionary(Of String, String) From {{Grid & "$f2", owner}}
        ' FILTER applies the filter row. The fields are posted again with the delete so that vi
        ' refers to the same filtered list.
        b.PostBack(fields, Grid, "FILTER")
        ' data-vi is the row's visible index and data-k is its key, the question ID.
        Dim vi = Regex.Match(b.Html, "data-vi=""(\d+)"" data-k=""" & id & """").Groups(1).Value
        Assert.NotEqual("", vi)
        b.PostBack(fields, Grid, "DEL|" & vi)
        Assert.Equal(0L, CLng(Browser.Sql("ShiTi.db", "SELECT COUNT(*) FROM [shiti] WHERE [ID] = @p0", id)))
        Assert.DoesNotContain("data-k=""" & id & """", b.Html)
    End Sub

    <Fact>
    Public Sub MembersAreSentToLoginFromTheAdminPages()
        Dim b = Browser.LoggedIn(Members.Member)
        ' Both admin pages send a plain member to Login.aspx.
        For Each page In {"admin/LookAllShiTi.aspx", "admin/SetShiTiInfo.aspx"}
            b.GetPage(page)
            Assert.EndsWith("/Login.aspx", b.Url, StringComparison.OrdinalIgnoreCase)
        Next
    End Sub

    <Fact>
    Public Sub AdminSavesScopesTypesAndLevelsThatShiTiEditThenOffers()
        Dim file = IO.Path.Combine(Browser.SiteRoot, "App_Data", "shitiInfo.xml")
        ' The test rewrites the settings file on disk, so its bytes are kept and written back in
        ' Finally.
        Dim saved = IO.File.ReadAllBytes(file)
        Dim tag = Browser.UniqueName("")
        Try
            Dim b = Browser.LoggedIn(Members.Admin)
            b.GetPage("admin/SetShiTiInfo.aspx")
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxTextBox_fanwei1", "R" & tag}, {Info & "ASPxTextBox_fanwei1_title", "RT" & tag},
                {Info & "Button_SaveFanWeiInfo", "保存"}})
            Assert.Contains("alert('保存成功！')", b.Html)
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxTextBox_tixing", "Y" & tag}, {Info & "Button_tixing_add", "添加"}})
            ' Deletes list entry 0 after adding the new type. ShiTiEdit later shows the first type
            ' gone and the new one last.
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxListBox1", "0"}, {Info & "Button_tixing_del", "删除"}})
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxMemo_tixing_title", "YT" & tag}, {Info & "Button_tixing_save", "保存"}})
            Assert.Contains("alert('保存成功！')", b.Html)
            ' A level count of 7 makes ShiTiEdit offer levels 1 to 7.
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxTextBox_nandu", "7"}, {Info & "ASPxMemo_nandu_title", "NT" & tag},
                {Info & "Button_SaveNanDu", "保存"}})
            Assert.Contains("alert('保存成功！')", b.Html)

            b.GetPage("admin/SetShiTiInfo.aspx")
            Assert.Contains("value=""R" & tag & """", b.Html)
            Assert.Contains("value=""7""", b.Html)
            Assert.Contains("NT" & tag & "</textarea>", b.Html)

            ' ShiTiEdit: the scope name, the types (first one deleted, new one last) and levels 1-7.
            b.GetPage("user/ShiTiEdit.aspx")
            Assert.Contains(">R" & tag & "<", b.Html)
            Assert.Contains("YT" & tag, b.Html)
            ' Finds the select whose id ends in combo & "_I" and returns its option values in
            ' order.
            Dim options = Function(combo As String) Regex.Matches(Regex.Match(b.Html, "<select id=""[^""]*" & combo & "_I"".*?</select>", RegexOptions.Singleline).Value,
                "<option value=""([^""]*)""").Select(Function(m) m.Groups(1).Value).ToArray()
            Assert.Equal({"填空题", "判断题", "计算题", "简答题", "作文题", "其它", "Y" & tag}, options("ASPxComboBox_tixing"))
            Assert.Equal({"1", "2", "3", "4", "5", "6", "7"}, options("ASPxComboBox_nandu"))
        Finally
            IO.File.WriteAllBytes(file, saved)
        End Try
    End Sub

    <Fact>
    Public Sub TypeListIgnoresEmptyAddAndDeleteWithoutSelectionAndKeepsEditsOffTheFileUntilSaved()
        Dim file = IO.Path.Combine(Browser.SiteRoot, "App_Data", "shitiInfo.xml")
        Dim saved = IO.File.ReadAllBytes(file)
        Dim tag = Browser.UniqueName("")
        Try
            Dim b = Browser.LoggedIn(Members.Admin)
            b.GetPage("admin/SetShiTiInfo.aspx")
            ' Counts the options of the type list box as currently rendered.
            Dim types = Function() Regex.Matches(Regex.Match(b.Html, "<select[^>]*ASPxListBox1_I"".*?</select>", RegexOptions.Singleline).Value, "<option ").Count
            Dim count = types()
            ' An empty add and a delete with no selection both leave the list as it was.
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxTextBox_tixing", ""}, {Info & "Button_tixing_add", "添加"}})
            Assert.Equal(count, types())
            b.PostBack(New Dictionary(Of String, String) From {{Info & "Button_tixing_del", "删除"}})
            Assert.Equal(count, types())
            b.PostBack(New Dictionary(Of String, String) From {{Info & "ASPxTextBox_tixing", "Y" & tag}, {Info & "Button_tixing_add", "添加"}})
            Assert.Equal(count + 1, types())
            Assert.Contains(">Y" & tag & "</option>", b.Html)
            ' The add changes the list on the page but not the file. A fresh load no longer shows
            ' the unsaved type.
            Assert.Equal(saved, IO.File.ReadAllBytes(file))
            b.GetPage("admin/SetShiTiInfo.aspx")
            Assert.DoesNotContain("Y" & tag, b.Html)
        Finally
            IO.File.WriteAllBytes(file, saved)
        End Try
    End Sub
End Class
