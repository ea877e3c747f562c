Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
''' <summary>
''' Each function opens its own connection from the "ShiTiConnectionString" configuration entry,
''' runs one parameterised command and closes the connection in Finally, so nothing here keeps a
''' connection or other state between calls.
''' </summary>
Public Module Files

    ''' <summary>
    ''' Every text argument except FileData is trimmed first, so passing Nothing for username,
    ''' GroupName, FileName or FileInfo raises a NullReferenceException before the insert runs.
    ''' </summary>
    Public Function AddFile(ByVal username As String, ByVal GroupName As String, ByVal FileName As String, ByVal FileInfo As String, ByVal FileData As Byte()) As Boolean
        Dim connection As SqlConnection = Nothing
        ' AddFile stays False when the insert affects zero rows; database errors are rethrown
        ' rather than reported through the return value.
        AddFile = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            ' The parameter names mirror the column names one for one, so adding a column means
            ' changing the column list, the values list and the matching Parameters.Add together.
            Dim strSql As String = "INSERT INTO [file] ([上传者],[类别],[文件名],[文件],[描述],[上传日期]) values(@上传者, @类别, @文件名, @文件, @描述, @上传日期)"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@上传者", SqlDbType.NChar)
            cmd.Parameters.Add("@类别", SqlDbType.NChar)
            cmd.Parameters.Add("@文件名", SqlDbType.NChar)
            ' The byte array is bound whole as an Image value into [文件], the same column GetFile
            ' reads back.
            cmd.Parameters.Add("@文件", SqlDbType.Image)
            cmd.Parameters.Add("@描述", SqlDbType.Text)
            cmd.Parameters.Add("@上传日期", SqlDbType.DateTime)
            cmd.Parameters("@上传者").Value = username.Trim()
            cmd.Parameters("@类别").Value = GroupName.Trim()
            cmd.Parameters("@文件名").Value = FileName.Trim()
            cmd.Parameters("@文件").Value = FileData
            cmd.Parameters("@描述").Value = FileInfo.Trim()
            ' The upload time comes from the web server's local clock at the moment of the call,
            ' not from the caller.
            cmd.Parameters("@上传日期").Value = DateTime.Now
            If cmd.ExecuteNonQuery() > 0 Then
                AddFile = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Closing only an open connection lets the Finally block run after both a successful
            ' insert and a failed command.
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' A Nothing ID is sent as an empty string; when no row matches, ExecuteScalar returns Nothing
    ''' and the function returns Nothing, while a NULL [文件] value makes the Byte() cast throw.
    ''' </summary>
    Public Function GetFile(ByVal strID As String) As Byte()
        Dim connection As SqlConnection = Nothing
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "SELECT [文件] FROM [file] WHERE ID=@ID"
            Dim cmd As New SqlCommand(strSql, connection)
            ' The ID travels as NVarChar text, so the server compares it with the ID column after
            ' its own type conversion.
            cmd.Parameters.Add("@ID", SqlDbType.NVarChar)
            cmd.Parameters("@ID").Value = If(strID, String.Empty)
            Return CType(cmd.ExecuteScalar(), Byte())
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Convert.ToString maps both outcomes with no usable value, a missing row (Nothing) and a NULL
    ''' column (DBNull), to an empty string.
    ''' </summary>
    Public Function GetFileName(ByVal strID As String) As String
        Dim connection As SqlConnection = Nothing
        GetFileName = String.Empty
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "SELECT [文件名] FROM [file] WHERE ID=@ID"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@ID", SqlDbType.NVarChar)
            cmd.Parameters("@ID").Value = If(strID, String.Empty)
            GetFileName = Convert.ToString(cmd.ExecuteScalar())
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 获取所有的分类名称
    ''' </summary>
    Public Function GetGroupNameList() As ArrayList
        ' One entry is added per [filegroup] row in the order the server returns them, since there
        ' is no ORDER BY; entries are the raw column objects, so a NULL row appears as
        ' DBNull.Value, and an empty table yields an empty list rather than Nothing.
        Dim connection As SqlConnection = Nothing
        Dim arr As ArrayList = New ArrayList()
        Dim strSql As String = "select [类别] from filegroup"
        Dim dr As SqlDataReader = Nothing
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim cmd As New SqlCommand(strSql, connection)
            dr = cmd.ExecuteReader()
            While (dr.Read())
                arr.Add(dr(0))
            End While
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
        Return arr
    End Function

    ''' <summary>
    ''' The increment happens inside a single UPDATE, so concurrent downloads each add one without a
    ''' read-then-write in code; the result is False when no row has that ID.
    ''' </summary>
    Public Function AddFileDownLoadCount(ByVal fileID As String) As Boolean
        Dim connection As SqlConnection = Nothing
        AddFileDownLoadCount = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [file] SET [下载次数]=[下载次数]+1 WHERE [ID]=@ID"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@ID", SqlDbType.NVarChar)
            cmd.Parameters("@ID").Value = If(fileID, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                AddFileDownLoadCount = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

End Module
