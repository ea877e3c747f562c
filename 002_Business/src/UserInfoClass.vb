Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports System.Configuration
''' <summary>
''' Each database function opens a fresh connection, runs one parameterised command against [user]
''' or [usermsg] and closes it in Finally; rows are found by [姓名], and WebService passes the same
''' trimmed membership user name here, so both stores must use identical names.
''' </summary>
Public Module UserInfoClass

    ''' <summary>
    ''' 添加用户
    ''' </summary>
    Public Function AddUser(ByVal name As String) As Boolean
        ' Only [姓名] is written, so every other column of the new row takes whatever default the
        ' table defines; WebService.RegisterUser calls this right after creating the membership
        ' account and deletes that account again when this returns False.
        Dim connection As SqlConnection = Nothing
        AddUser = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "INSERT INTO [user] ( [姓名] ) values(@姓名)"
            Dim cmd As New SqlCommand(strSql, connection)
            ' Names bound as NChar are compared with =, and SQL Server ignores trailing blanks in
            ' such comparisons, so padding does not change which rows match.
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                AddUser = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 删除用户
    ''' </summary>
    Public Function DeleteUser(ByVal name As String) As Boolean
        ' Every row carrying that name is removed, and the result is True if at least one was;
        ' WebService.DeleteUser removes the membership account only after this returns True.
        Dim connection As SqlConnection = Nothing

        DeleteUser = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "Delete  from [user] where 姓名=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                DeleteUser = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 添加用户生成试卷的数量
    ''' </summary>
    Public Function AddShiJuanCount(ByVal name As String) As Boolean
        ' The counter is raised by one inside a single UPDATE, so parallel calls do not lose
        ' increments; the result is False when no row has the name, and a NULL counter stays NULL
        ' because NULL + 1 is NULL in SQL.
        Dim connection As SqlConnection = Nothing
        AddShiJuanCount = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [user] SET [生成试卷数]=[生成试卷数]+1 WHERE [姓名]=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                AddShiJuanCount = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 添加用户生成试题的数量
    ''' </summary>
    Public Function AddShiTiCount(ByVal name As String) As Boolean
        ' Same single-statement increment as AddShiJuanCount, applied to [添加试题数].
        Dim connection As SqlConnection = Nothing
        AddShiTiCount = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [user] SET [添加试题数]=[添加试题数]+1 WHERE [姓名]=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                AddShiTiCount = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 添加用户上传文件数量
    ''' </summary>
    Public Function AddUpLoadFilesCount(ByVal name As String) As Boolean
        ' Same single-statement increment as AddShiJuanCount, applied to [上传文件数].
        Dim connection As SqlConnection = Nothing
        AddUpLoadFilesCount = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [user] SET [上传文件数]=[上传文件数]+1 WHERE [姓名]=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                AddUpLoadFilesCount = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' 添加用户下载文件数量
    ''' </summary>
    Public Function AddDownLoadFileCount(ByVal name As String) As Boolean
        ' Same single-statement increment as AddShiJuanCount, applied to [下载文件数].
        Dim connection As SqlConnection = Nothing
        AddDownLoadFileCount = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [user] SET [下载文件数]=[下载文件数]+1 WHERE [姓名]=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                AddDownLoadFileCount = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 获取用户头像
    ''' </summary>
    Public Function GetUserImage(ByVal idOrName As String, ByVal bIsID As Boolean) As Byte()
        ' The result is Nothing when no row matches or [照片] is NULL; idOrName is trimmed, so a
        ' Nothing argument throws before the query.
        Dim connection As SqlConnection = Nothing
        GetUserImage = Nothing
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = Nothing
            ' Both queries bind the same @index parameter as text, so bIsID only chooses which
            ' column the value is compared with.
            If bIsID Then
                strSql = "select [照片] from [user] where [ID]=@index"
            Else
                strSql = "select [照片] from [user] where [姓名] = @index"
            End If
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@index", SqlDbType.NVarChar)
            cmd.Parameters("@index").Value = idOrName.Trim()
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            ' AndAlso ensures IsDBNull is checked only after Read has positioned the reader on a
            ' row; only the first matching row is read.
            If dr.Read() AndAlso Not dr.IsDBNull(0) Then
                GetUserImage = CType(dr.GetValue(0), Byte())
            End If
            ' The reader is closed before Finally closes the connection.
            dr.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 设置用户头像
    ''' </summary>
    Public Function SetUserImage(ByVal name As String, ByVal image As Byte()) As Boolean
        ' The image replaces [照片] on every row with that name, and the result is True if any row
        ' was updated.
        Dim connection As SqlConnection = Nothing
        SetUserImage = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [user] SET [照片] = @Image WHERE [姓名]=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@Image", SqlDbType.Image)
            cmd.Parameters("@Image").Value = image
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                SetUserImage = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 获取用户信息
    ''' </summary>
    Public Function GetUserInfo(ByVal name As String) As UserInfo
        ' A new UserInfo is created up front and returned untouched when no row matches, so
        ' callers get an object in either case.
        Dim connection As SqlConnection = Nothing
        GetUserInfo = New UserInfo
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "SELECT [姓名], [性别], [职务], [上传文件数], [生成试卷数], [添加试题数], [QQ], [主页], [电话], [下载文件数] FROM [user] WHERE ([姓名] = @姓名)"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader()
            ' Only the first matching row is read; GetString and GetInt turn NULL columns into an
            ' empty string or 0, so no field is left holding DBNull.
            If dr.Read() Then
                GetUserInfo.Name = GetString(dr("姓名"))
                GetUserInfo.Sex = GetString(dr("性别"))
                GetUserInfo.ZhiWu = GetString(dr("职务"))
                GetUserInfo.UploadFilesCount = GetInt(dr("上传文件数"))
                GetUserInfo.ShiJuanCount = GetInt(dr("生成试卷数"))
                GetUserInfo.ShitiCount = GetInt(dr("添加试题数"))
                GetUserInfo.Qq = GetString(dr("QQ"))
                GetUserInfo.Web = GetString(dr("主页"))
                GetUserInfo.Tel = GetString(dr("电话"))
                GetUserInfo.DownloadFilesCount = GetInt(dr("下载文件数"))
            End If
            dr.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 获取用户消息个数
    ''' </summary>
    Public Function GetUserMsgCount(ByVal name As String) As Integer
        ' count(*) always yields one row, so ExecuteScalar returns a number and a user with no
        ' messages gives 0.
        Dim connection As SqlConnection = Nothing
        GetUserMsgCount = 0
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "Select count(*) from [usermsg] where [姓名] = @姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            GetUserMsgCount = GetInt(cmd.ExecuteScalar())

        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 发送信息
    ''' </summary>
    Public Function SendMsg(ByVal toUserName As String, ByVal strContent As String) As Boolean
        ' The recipient name is trimmed but the message text is stored exactly as given.
        Dim connection As SqlConnection = Nothing
        SendMsg = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "INSERT INTO [usermsg] ( [姓名], [发送者], [消息], [日期] ) values(@姓名, @发送者, @消息, @日期)"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters.Add("@发送者", SqlDbType.NChar)
            cmd.Parameters.Add("@消息", SqlDbType.Text)
            cmd.Parameters.Add("@日期", SqlDbType.DateTime)
            cmd.Parameters("@姓名").Value = toUserName.Trim()
            ' The sender is the signed-in membership user; Membership.GetUser() returns Nothing
            ' for an anonymous request, so reading UserName then throws.
            cmd.Parameters("@发送者").Value = Membership.GetUser().UserName
            cmd.Parameters("@消息").Value = strContent
            cmd.Parameters("@日期").Value = DateTime.Now
            If cmd.ExecuteNonQuery() > 0 Then
                SendMsg = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 获取所有用户
    ''' </summary>
    Public Function GetAllUsers() As MembershipUserCollection
        ' Reads membership accounts directly, not rows of the [user] table.
        Return Membership.GetAllUsers()
    End Function

    ''' <summary>
    ''' 获取用户收藏夹
    ''' </summary>
    Public Function GetShiTiFolderString(ByVal name As String) As String
        ' The folder is one comma-separated string of IDs in [收藏夹]; a missing row and a NULL
        ' column both come back as an empty string, which AddShiTiFolderString and
        ' DelShiTiFolderString treat as an empty folder.
        Dim connection As SqlConnection = Nothing
        GetShiTiFolderString = String.Empty
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "Select [收藏夹] from [user] where [姓名] = @姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(name, String.Empty)
            GetShiTiFolderString = GetString(cmd.ExecuteScalar())

        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' 设置用户的收藏夹
    ''' </summary>
    Public Function SetShiTiFolderString(ByVal username As String, ByVal idList As String) As Boolean
        ' The whole stored string is overwritten with idList, so callers must pass the complete
        ' list, not just changes.
        Dim connection As SqlConnection = Nothing
        SetShiTiFolderString = False
        Try
            connection = New SqlConnection(ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ToString())
            connection.Open()
            Dim strSql As String = "UPDATE [user] SET [收藏夹] = @idList WHERE [姓名]=@姓名"
            Dim cmd As New SqlCommand(strSql, connection)
            cmd.Parameters.Add("@idList", SqlDbType.Text)
            cmd.Parameters("@idList").Value = idList
            cmd.Parameters.Add("@姓名", SqlDbType.NChar)
            cmd.Parameters("@姓名").Value = If(username, String.Empty)
            If cmd.ExecuteNonQuery() > 0 Then
                SetShiTiFolderString = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If (connection.State = ConnectionState.Open) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 添加用户的收藏夹
    ''' </summary>
    Public Function AddShiTiFolderString(ByVal username As String, ByVal idList As String) As Boolean
        ' Merges new IDs into the stored list: for example, stored "3,5" with idList "5,7" marks
        ' the new "5" as "-1", rebuilds idList as "7,", trims the comma to "7" and saves "3,5,7".
        Dim result As String = String.Empty
        Dim str As String = GetShiTiFolderString(username)
        Dim sac As New StringArrayConverter()
        Dim arr As String()
        Dim arrAdd As String()
        If str <> String.Empty Then
            arr = CType(sac.ConvertFromString(str), String())  '用户原来的数组
            arrAdd = CType(sac.ConvertFromString(idList), String())  '用户新添加的数组
            For i As Integer = 0 To arr.Length - 1
                For j As Integer = 0 To arrAdd.Length - 1
                    ' IDs are compared as integers through GetInt, so each entry must be numeric,
                    ' and a non-numeric entry raises a FormatException.
                    If (GetInt(arrAdd(j)) = GetInt(arr(i))) Then '数据库有这个数据
                        arrAdd(j) = "-1"
                        Exit For
                    End If
                Next
            Next
            ' idList is rebuilt from the entries not marked "-1", each followed by a comma that is
            ' stripped below.
            idList = String.Empty
            For index As Integer = 0 To arrAdd.Length - 1
                If arrAdd(index) <> "-1" Then
                    idList = idList & arrAdd(index) & ","
                End If
            Next
        End If
        ' An empty or Nothing idList, including one where every ID was already stored, returns
        ' True without writing; when nothing was stored yet, idList is saved as given, without
        ' removing duplicates.
        If idList = String.Empty Then
            Return True
        End If
        ' The string is known to be non-empty here, so reading its last character is in range.
        If idList.Chars(idList.Length - 1) = ","c Then
            idList = idList.Substring(0, idList.Length - 1)
        End If
        If str <> String.Empty Then
            result = str & "," & idList
        Else
            result = idList
        End If
        Return SetShiTiFolderString(username, result)
    End Function

    ''' <summary>
    ''' 删除用户的收藏夹
    ''' </summary>
    Public Function DelShiTiFolderString(ByVal username As String, ByVal idList As String) As Boolean
        ' Removal uses exact string equality, unlike the integer comparison in
        ' AddShiTiFolderString: stored "3,5,7" with idList "5" becomes {"3","-1","7"} and is saved
        ' as "3,7".
        Dim result As String = String.Empty
        Dim str As String = GetShiTiFolderString(username)
        Dim sac As New StringArrayConverter()
        Dim arr As String()
        If Not String.IsNullOrEmpty(str) Then
            arr = CType(sac.ConvertFromString(str), String())
            Dim arrDel As String() = CType(sac.ConvertFromString(idList), String())
            ' The inner loop has no early exit, so every stored copy of a deleted ID is removed.
            For i As Integer = 0 To arrDel.Length - 1
                For j As Integer = 0 To arr.Length - 1
                    If arr(j) = arrDel(i) Then
                        arr(j) = "-1"
                    End If
                Next
            Next
            For j As Integer = 0 To arr.Length - 1
                If arr(j) <> "-1" Then
                    result = result & arr(j) & ","
                End If
            Next
        End If
        ' When the folder was empty or every ID was removed, result stays empty and an empty
        ' string is still written back.
        If result.Length > 0 Then
            If result.Chars(result.Length - 1) = ","c Then
                result = result.Substring(0, result.Length - 1)
            End If
        End If
        Return SetShiTiFolderString(username, result)
    End Function

    ''' <summary>
    ''' DBNull and Nothing both become an empty string; any other value uses its ToString.
    ''' </summary>
    Private Function GetString(ByVal oValue As Object) As String
        GetString = String.Empty
        If oValue Is System.DBNull.Value OrElse oValue Is Nothing Then
            GetString = ""
        Else
            GetString = oValue.ToString()
        End If
    End Function

    ''' <summary>
    ''' DBNull and Nothing both become 0; a string is parsed by Convert.ToInt32, so non-numeric text
    ''' throws a FormatException.
    ''' </summary>
    Private Function GetInt(ByVal oValue As Object) As Integer
        GetInt = 0
        If oValue Is System.DBNull.Value OrElse oValue Is Nothing Then
            GetInt = 0
        Else
            GetInt = Convert.ToInt32(oValue)
        End If
    End Function
End Module
