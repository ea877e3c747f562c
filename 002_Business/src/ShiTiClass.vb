Imports System.Data.SqlClient
Imports System.Configuration

''' <summary>
''' 查询试题表 [shiti]。idList 是逗号分隔的试题 ID，每个都先按整数解析，才放进 SQL。
''' </summary>
Public Class ShiTiClass

    ''' <summary>
    ''' One connection per instance. Query's adapter opens and closes it for each call, and Close
    ''' ends it.
    ''' </summary>
    Private connection As New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())

    Public Sub Close()
        connection.Close()
    End Sub

    ''' <summary>
    ''' 所选试题中某一题型的试题数。
    ''' </summary>
    Public Function GetShiTiCount(ByVal tiXing As String, ByVal idList As String) As Integer
        ' The type is bound as a parameter, and the IDs are parsed integers. Example: "3,7" gives
        ' IN (3,7).
        Dim cmd As New SqlCommand("SELECT COUNT(*) FROM [shiti] WHERE [题型]=@题型 AND [ID] IN (" & IdSql(ParseIds(idList)) & ")", connection)
        cmd.Parameters.Add("@题型", SqlDbType.NVarChar).Value = If(tiXing, String.Empty)
        ' COUNT(*) always returns one row, so row 0, column 0 is always present.
        Return CInt(Query(cmd).Rows(0)(0))
    End Function

    ''' <summary>
    ''' 某列不重复的值；filter 是调用者拼好的 WHERE 条件，可为空。
    ''' </summary>
    Public Function GetDistinctCol(ByVal colName As String, ByVal filter As String) As ArrayList
        ' colName and filter go into the SQL as given. The values are sorted ascending by that
        ' column, and an empty filter adds no WHERE.
        Dim strSql As String = "SELECT DISTINCT [" & colName & "] FROM [shiti]" & If(String.IsNullOrEmpty(filter), "", " WHERE " & filter) & " ORDER BY [" & colName & "]"
        Dim arr As New ArrayList()
        For Each row As DataRow In Query(New SqlCommand(strSql, connection)).Rows
            arr.Add(row(0))
        Next
        Return arr
    End Function

    ''' <summary>
    ''' 所选试题的各题型及其试题数（列：题型、试题数）。
    ''' </summary>
    Public Function GetTiXingAndSumCount(ByVal idList As String) As DataTable
        ' An empty or Nothing list gives IN (NULL) and so an empty table.
        Return Query(New SqlCommand("SELECT [题型], COUNT(*) AS [试题数] FROM [shiti] WHERE [ID] IN (" & IdSql(ParseIds(idList)) & ") GROUP BY [题型]", connection))
    End Function

    ' 适配器自己打开并关上连接。
    Private Shared Function Query(ByVal cmd As SqlCommand) As DataTable
        Dim table As New DataTable()
        Dim adapter As New SqlDataAdapter(cmd)
        adapter.Fill(table)
        Return table
    End Function

    ''' <summary>
    ''' 把 "1,2,3" 解析成整数，不是整数的抛出 FormatException。
    ''' </summary>
    Friend Shared Function ParseIds(ByVal idList As String) As Integer()
        ' Nothing becomes an empty array. "1,,2" gives {1, 2} because empty entries are removed.
        ' Integer.Parse accepts surrounding spaces, so "1, 2" also parses, but "1,a" throws.
        Return If(idList, "").Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Integer.Parse(s)).ToArray()
    End Function

    Friend Shared Function IdSql(ByVal ids As Integer()) As String
        ' An empty list gives "NULL", since IN () is not valid SQL. IN (NULL) matches no rows.
        Return If(ids.Length = 0, "NULL", String.Join(",", ids))
    End Function

End Class
