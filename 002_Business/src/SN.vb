Imports System.Data.SqlClient
Imports System.Configuration

''' <summary>
''' 序列号和单位名称，存在 [SysInfo] 表 ID 为 1 的行的 [SN]、[AppName] 列中。
''' </summary>
Public Module SN

    Public Function GetDbSn() As String
        Return GetValue("SN")
    End Function

    Public Function SetDbSn(ByVal sn As String) As Boolean
        Return SetValue("SN", sn)
    End Function

    Public Function GetAppName() As String
        Return GetValue("AppName")
    End Function

    Public Function SetAppName(ByVal name As String) As Boolean
        Return SetValue("AppName", name)
    End Function

    ' colName 只取本模块给的 "SN" 或 "AppName"。没有值时返回空串。
    Private Function GetValue(ByVal colName As String) As String
        ' Opens a new connection for each call and reads one scalar from the row with ID 1.
        Using connection As New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim cmd As New SqlCommand("SELECT [" & colName & "] FROM [SysInfo] WHERE [ID]=1", connection)
            Dim value As Object = cmd.ExecuteScalar()
            ' A missing row (Nothing) and a NULL column (DBNull) both come back as an empty
            ' string, so callers cannot tell the two apart.
            Return If(value Is Nothing OrElse value Is DBNull.Value, String.Empty, value.ToString())
        End Using
    End Function

    Private Function SetValue(ByVal colName As String, ByVal value As String) As Boolean
        Using connection As New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim cmd As New SqlCommand("UPDATE [SysInfo] SET [" & colName & "]=@Value WHERE [ID]=1", connection)
            ' Nothing is stored as an empty string, never as NULL.
            cmd.Parameters.Add("@Value", SqlDbType.NVarChar).Value = If(value, String.Empty)
            ' UPDATE never creates the row. Without a row whose ID is 1, no row changes and the
            ' result is False.
            Return cmd.ExecuteNonQuery() > 0
        End Using
    End Function

End Module
