Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO

Namespace ShiJuan

    ''' <summary>
    ''' 生成试卷：按 infoTb 的题型顺序，从所选试题中依 selectShiTiIdList 的次序取各题型的选择数道题，
    ''' 经 Word（CreateObject("Word.Application")，用 docNormalFile 模板）写成一个文档，放在 makeShiJuanPath 下：
    ''' 依次是试卷、答案、答题卡（选了哪些写哪些，各起一页）。文件名放在 strShiJuanFileName。
    ''' infoTb 的列：题型、试题数、选择数、题卡类型、标注文本。
    ''' </summary>
    Public Class ShiJuan

        ''' <summary>
        ''' Row order sets the order and numbering of sections. The 选择数 column is read with Val, so
        ''' a non-numeric value gives 0 and the section is dropped.
        ''' </summary>
        Public infoTb As DataTable
        Public bMakeShiJuan As Boolean
        Public bMakeDaAn As Boolean
        Public bMakeTiXingKa As Boolean
        Public docNormalFile As String
        ''' <summary>大题编号：1 一、 2 &lt;一&gt;、 3 1. 4 （1）、</summary>
        Public mainListStyle As Integer
        ''' <summary>小题编号：1 1、 2 1. 3 （1）、</summary>
        Public subListStyle As Integer
        Public makeShiJuanPath As String
        ''' <summary>
        ''' The order of IDs here is the order of questions within each section.
        ''' </summary>
        Public selectShiTiIdList As String
        ''' <summary>
        ''' Inserted into the SQL as a bracketed table name, as given.
        ''' </summary>
        Public strShiTiTbName As String
        Public strTitle As String
        Public strSubTitle As String
        ''' <summary>
        ''' Left empty, or at its last value, until MakeShiJuan succeeds. It holds only the file
        ''' name; the folder is makeShiJuanPath.
        ''' </summary>
        Public strShiJuanFileName As String = String.Empty

        ''' <summary>
        ''' 一样都没选或出错时返回 False。
        ''' </summary>
        Public Function MakeShiJuan() As Boolean
            ' Returns before Word is started when no part is requested.
            If Not (bMakeShiJuan OrElse bMakeDaAn OrElse bMakeTiXingKa) Then Return False
            Dim word As Object = Nothing
            Try
                ' The database is read before Word starts. A bad ID list or a query error jumps
                ' straight to the Catch.
                Dim sections As List(Of KeyValuePair(Of DataRow, List(Of DataRow))) = GetSections()
                word = CreateObject("Word.Application")
                word.Visible = False
                Dim doc As Object = word.Documents.Add(docNormalFile)
                Dim sel As Object = word.Selection
                ' Parts always come out in this order: exam, then answers, then answer card.
                Dim parts As New List(Of Integer)
                If bMakeShiJuan Then parts.Add(0)
                If bMakeDaAn Then parts.Add(1)
                If bMakeTiXingKa Then parts.Add(2)
                For Each part As Integer In parts
                    ' Part values are unique, so comparing with parts(0) puts a break before every
                    ' part except the first.
                    If part <> parts(0) Then sel.InsertBreak(7) '分页
                    WritePart(sel, part, sections)
                Next
                Directory.CreateDirectory(makeShiJuanPath)
                ' The name is a timestamp down to milliseconds.
                Dim name As String = DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".doc"
                doc.SaveAs(Path.Combine(makeShiJuanPath, name))
                doc.Close()
                strShiJuanFileName = name
                Return True
            Catch
                Return False
            Finally
                ' Runs even after an error, so the Word instance started above is ended on every
                ' path.
                If word IsNot Nothing Then word.Quit()
            End Try
        End Function

        ' 每个有题的题型：infoTb 的行和取到的试题。
        Private Function GetSections() As List(Of KeyValuePair(Of DataRow, List(Of DataRow)))
            ' A non-integer ID throws FormatException here, which MakeShiJuan turns into False.
            Dim ids As Integer() = ShiTiClass.ParseIds(selectShiTiIdList)
            Dim table As New DataTable()
            Using connection As New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
                ' The IDs are parsed integers. An empty list becomes IN (NULL), which matches no
                ' rows.
                Dim adapter As New SqlDataAdapter("SELECT [ID], [题型], [问题], [答案] FROM [" & strShiTiTbName & "] WHERE [ID] IN (" & ShiTiClass.IdSql(ids) & ")", connection)
                adapter.Fill(table)
            End Using
            Dim rows As New Dictionary(Of Integer, DataRow)
            For Each row As DataRow In table.Rows
                rows(CInt(row("ID"))) = row
            Next
            Dim sections As New List(Of KeyValuePair(Of DataRow, List(Of DataRow)))
            For Each info As DataRow In infoTb.Rows
                ' Val("3") gives 3 and Val("abc") gives 0, so a bad count picks nothing.
                Dim count As Integer = CInt(Val(info("选择数").ToString()))
                Dim picked As New List(Of DataRow)
                ' Example: ids 5, 2, 9, where 5 and 9 are of this type and the count is 1. Only 5
                ' is picked. An ID repeated in the list is added once because of the Contains
                ' test.
                For Each id As Integer In ids
                    If picked.Count >= count Then Exit For
                    If rows.ContainsKey(id) AndAlso rows(id)("题型").ToString().Trim() = info("题型").ToString().Trim() AndAlso Not picked.Contains(rows(id)) Then picked.Add(rows(id))
                Next
                ' Types with no picked question are dropped, so numbering stays continuous.
                ' Example: if the second of three types has none, the third is numbered 二.
                If picked.Count > 0 Then sections.Add(New KeyValuePair(Of DataRow, List(Of DataRow))(info, picked))
            Next
            Return sections
        End Function

        ' part：0 试卷，1 答案，2 答题卡。
        Private Sub WritePart(ByVal sel As Object, ByVal part As Integer, ByVal sections As List(Of KeyValuePair(Of DataRow, List(Of DataRow))))
            sel.ParagraphFormat.Alignment = 1 '居中
            sel.Font.Bold = True
            sel.Font.Size = 18
            ' Part 0 carries no suffix; parts 1 and 2 add the answer or answer-card suffix to the
            ' title.
            sel.TypeText(strTitle & If(part = 0, "", If(part = 1, "（答案）", "（答题卡）")))
            sel.TypeParagraph()
            ' Resets the font after the title, so the following text is normal 12-point.
            sel.Font.Bold = False
            sel.Font.Size = 12
            If Not String.IsNullOrEmpty(strSubTitle) Then
                sel.TypeText(strSubTitle)
                sel.TypeParagraph()
            End If
            sel.ParagraphFormat.Alignment = 0
            ' n is the 1-based section number that MainNo turns into the section label.
            For n As Integer = 1 To sections.Count
                Dim info As DataRow = sections(n - 1).Key
                Dim note As String = info("标注文本").ToString().Trim()
                sel.Font.Bold = True
                sel.TypeText(MainNo(n) & info("题型").ToString().Trim() & If(note = "", "", "（" & note & "）"))
                sel.TypeParagraph()
                sel.Font.Bold = False
                Dim questions As List(Of DataRow) = sections(n - 1).Value
                For i As Integer = 1 To questions.Count
                    ' SubNo numbering restarts at 1 in every section.
                    sel.TypeText(SubNo(i))
                    If part = 2 Then
                        For Each line As String In CardLines(info("题卡类型").ToString().Trim())
                            sel.TypeText(line)
                            sel.TypeParagraph()
                        Next
                    Else
                        ' The exam part inserts each question's 问题 document; the answer part
                        ' inserts its 答案 document.
                        InsertDoc(sel, questions(i - 1)(If(part = 0, "问题", "答案")))
                    End If
                Next
            Next
        End Sub

        ' 试题文档存在库中，先写到临时文件再插入。
        Private Shared Sub InsertDoc(ByVal sel As Object, ByVal data As Object)
            ' DBNull or an empty array inserts nothing, but the paragraph below still ends the
            ' numbered line.
            If TypeOf data Is Byte() AndAlso CType(data, Byte()).Length > 0 Then
                Dim tmp As String = Path.GetTempFileName()
                Try
                    File.WriteAllBytes(tmp, CType(data, Byte()))
                    sel.InsertFile(tmp)
                Finally
                    ' The temporary file is deleted even when InsertFile fails.
                    File.Delete(tmp)
                End Try
            End If
            sel.TypeParagraph()
        End Sub

        ' 答题卡上每道题的作答位置。
        Private Shared Function CardLines(ByVal kaType As String) As String()
            Select Case kaType
                Case "选择题" : Return {"[A]  [B]  [C]  [D]"}
                Case "判断题" : Return {"[√]  [×]"}
                Case "填空题" : Return {New String("_"c, 30)}
                ' Ten lines of 40 underscores each.
                Case "作文题" : Return Enumerable.Repeat(New String("_"c, 40), 10).ToArray()
                ' An unknown card type leaves three empty paragraphs.
                Case Else : Return {"", "", ""}
            End Select
        End Function

        Private Function MainNo(ByVal n As Integer) As String
            Select Case mainListStyle
                ' Example: style 2 with n = 3 gives "<三>、".
                Case 2 : Return "<" & ChineseNo(n) & ">、"
                Case 3 : Return n & "."
                Case 4 : Return "（" & n & "）、"
                Case Else : Return ChineseNo(n) & "、"
            End Select
        End Function

        Private Function SubNo(ByVal n As Integer) As String
            Select Case subListStyle
                Case 2 : Return n & "."
                Case 3 : Return "（" & n & "）、"
                Case Else : Return n & "、"
            End Select
        End Function

        ' 1 到 99 的中文数字。
        Private Shared Function ChineseNo(ByVal n As Integer) As String
            Const digits As String = "〇一二三四五六七八九十"
            ' For n up to 10 the digit string is indexed directly: 10 gives 十.
            If n <= 10 Then Return digits(n)
            ' Example: 15 has no tens digit before 十 and gives 十五; 20 gives 二十; 37 gives 三十七.
            Return If(n < 20, "", digits(n \ 10)) & "十" & If(n Mod 10 = 0, "", digits(n Mod 10))
        End Function

    End Class

End Namespace
