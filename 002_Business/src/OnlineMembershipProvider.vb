Imports System.Collections.Specialized
Imports Mono.Data.Sqlite

''' <summary>
''' Mono's SQLite membership provider, reached through this class because its own
''' GetNumberOfUsersOnline casts SQLite's 64-bit count to Int32 and always fails; the online count
''' is taken from the members' IsOnline instead; and because it never checks minRequiredPasswordLength,
''' CreateUser and ChangePassword refuse shorter passwords here; and because it never counts wrong passwords,
''' ValidateUser counts them within PasswordAttemptWindow minutes, locks the member out when the count
''' reaches MaxInvalidPasswordAttempts and resets it on a right password; and because its UnlockUser leaves that count,
''' UnlockUser resets it too; CheckPasswordAnswer checks a password answer without the reset that ResetPassword
''' does. Everything else is the SQLite provider's.
''' </summary>
Public Class OnlineMembershipProvider
    Inherits MembershipProvider

    ''' <summary>
    ''' Every member below either hands the call to this SQLite provider or adds its own steps
    ''' around it. The instance is built through reflection, with non-public constructors allowed.
    ''' It does nothing useful until Initialize has passed it the configuration.
    ''' </summary>
    Private inner As MembershipProvider = CType(Activator.CreateInstance(Type.GetType("System.Web.Security.SqliteMembershipProvider, System.Web"), True), MembershipProvider)

    ''' <summary>
    ''' Set in Initialize from the connectionStringName entry that inner also receives.
    ''' CheckPasswordAnswer, ResetFailedPasswordAttemptCount and ValidateUser each open their own
    ''' SQLite connection with it to reach the Users table.
    ''' </summary>
    Private connectionString As String

    Public Overrides Sub Initialize(ByVal name As String, ByVal config As NameValueCollection)
        ' The base gets a fresh, empty collection. ProviderBase.Initialize takes the description
        ' entry out of the collection it is given, so this keeps config whole for inner.
        MyBase.Initialize(name, New NameValueCollection())
        ' If the name is not among the configured connection strings, the indexer gives Nothing
        ' and this line throws before inner is initialized.
        connectionString = System.Configuration.ConfigurationManager.ConnectionStrings(config("connectionStringName")).ConnectionString
        inner.Initialize(name, config)
    End Sub

    ''' <summary>
    ''' Walks every member as one page (index 0, size Integer.MaxValue) and discards the total.
    ''' Example: of three members, only one has activity inside Membership.UserIsOnlineTimeWindow,
    ''' so the result is 1.
    ''' </summary>
    Public Overrides Function GetNumberOfUsersOnline() As Integer
        Dim total As Integer
        Dim online As Integer = 0
        For Each user As MembershipUser In inner.GetAllUsers(0, Integer.MaxValue, total)
            If user.IsOnline Then online += 1
        Next
        Return online
    End Function

    ''' <summary>
    ''' Delegated so the SQL written in this class filters on the same application name that inner
    ''' uses.
    ''' </summary>
    Public Overrides Property ApplicationName() As String
        Get
            Return inner.ApplicationName
        End Get
        Set(ByVal value As String)
            inner.ApplicationName = value
        End Set
    End Property

    Public Overrides Function ChangePassword(ByVal username As String, ByVal oldPassword As String, ByVal newPassword As String) As Boolean
        ' Checked before inner is touched, so a short password never reaches the store. Example:
        ' with MinRequiredPasswordLength 7, "abc123" (6 characters) throws here. Only length is
        ' checked here; every other rule stays inner's.
        If newPassword Is Nothing OrElse newPassword.Length < MinRequiredPasswordLength Then Throw New ArgumentException("新密码最少为 " & MinRequiredPasswordLength & " 个字符！", "newPassword")
        Return inner.ChangePassword(username, oldPassword, newPassword)
    End Function

    Public Overrides Function ChangePasswordQuestionAndAnswer(ByVal username As String, ByVal password As String, ByVal newPasswordQuestion As String, ByVal newPasswordAnswer As String) As Boolean
        Return inner.ChangePasswordQuestionAndAnswer(username, password, newPasswordQuestion, newPasswordAnswer)
    End Function

    Public Overrides Function CreateUser(ByVal username As String, ByVal password As String, ByVal email As String, ByVal passwordQuestion As String, ByVal passwordAnswer As String, ByVal isApproved As Boolean, ByVal providerUserKey As Object, ByRef status As MembershipCreateStatus) As MembershipUser
        ' Reports the failure through status and returns Nothing, as CreateUser callers expect,
        ' rather than throwing.
        If password Is Nothing OrElse password.Length < MinRequiredPasswordLength Then status = MembershipCreateStatus.InvalidPassword : Return Nothing
        Return inner.CreateUser(username, password, email, passwordQuestion, passwordAnswer, isApproved, providerUserKey, status)
    End Function

    Public Overrides Function DeleteUser(ByVal username As String, ByVal deleteAllRelatedData As Boolean) As Boolean
        Return inner.DeleteUser(username, deleteAllRelatedData)
    End Function

    Public Overrides ReadOnly Property EnablePasswordReset() As Boolean
        Get
            Return inner.EnablePasswordReset
        End Get
    End Property

    Public Overrides ReadOnly Property EnablePasswordRetrieval() As Boolean
        Get
            Return inner.EnablePasswordRetrieval
        End Get
    End Property

    Public Overrides Function FindUsersByEmail(ByVal emailToMatch As String, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
        Return inner.FindUsersByEmail(emailToMatch, pageIndex, pageSize, totalRecords)
    End Function

    Public Overrides Function FindUsersByName(ByVal usernameToMatch As String, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
        Return inner.FindUsersByName(usernameToMatch, pageIndex, pageSize, totalRecords)
    End Function

    Public Overrides Function GetAllUsers(ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
        Return inner.GetAllUsers(pageIndex, pageSize, totalRecords)
    End Function

    Public Overrides Function GetPassword(ByVal username As String, ByVal answer As String) As String
        Return inner.GetPassword(username, answer)
    End Function

    Public Overloads Overrides Function GetUser(ByVal username As String, ByVal userIsOnline As Boolean) As MembershipUser
        Return inner.GetUser(username, userIsOnline)
    End Function

    Public Overloads Overrides Function GetUser(ByVal providerUserKey As Object, ByVal userIsOnline As Boolean) As MembershipUser
        Return inner.GetUser(providerUserKey, userIsOnline)
    End Function

    Public Overrides Function GetUserNameByEmail(ByVal email As String) As String
        Return inner.GetUserNameByEmail(email)
    End Function

    ''' <summary>
    ''' ValidateUser locks a member out when its own failure count reaches this value.
    ''' </summary>
    Public Overrides ReadOnly Property MaxInvalidPasswordAttempts() As Integer
        Get
            Return inner.MaxInvalidPasswordAttempts
        End Get
    End Property

    Public Overrides ReadOnly Property MinRequiredNonAlphanumericCharacters() As Integer
        Get
            Return inner.MinRequiredNonAlphanumericCharacters
        End Get
    End Property

    ''' <summary>
    ''' CreateUser and ChangePassword compare new passwords against this length.
    ''' </summary>
    Public Overrides ReadOnly Property MinRequiredPasswordLength() As Integer
        Get
            Return inner.MinRequiredPasswordLength
        End Get
    End Property

    ''' <summary>
    ''' Minutes that ValidateUser keeps one counting window open, measured from its first failure.
    ''' </summary>
    Public Overrides ReadOnly Property PasswordAttemptWindow() As Integer
        Get
            Return inner.PasswordAttemptWindow
        End Get
    End Property

    Public Overrides ReadOnly Property PasswordFormat() As MembershipPasswordFormat
        Get
            Return inner.PasswordFormat
        End Get
    End Property

    Public Overrides ReadOnly Property PasswordStrengthRegularExpression() As String
        Get
            Return inner.PasswordStrengthRegularExpression
        End Get
    End Property

    Public Overrides ReadOnly Property RequiresQuestionAndAnswer() As Boolean
        Get
            Return inner.RequiresQuestionAndAnswer
        End Get
    End Property

    Public Overrides ReadOnly Property RequiresUniqueEmail() As Boolean
        Get
            Return inner.RequiresUniqueEmail
        End Get
    End Property

    Public Overrides Function ResetPassword(ByVal username As String, ByVal answer As String) As String
        ' The When filter matches only exceptions whose Source is the SQLite library. Any other
        ' InvalidOperationException passes through unchanged.
        Try
            Return inner.ResetPassword(username, answer)
        Catch ex As InvalidOperationException When ex.Source = "Mono.Data.Sqlite"
            ' A wrong answer: the SQLite provider's failure count never opens its connection and throws this instead.
            Throw New MembershipPasswordException("问题答案错误！", ex)
        End Try
    End Function

    ''' <summary>
    ''' Whether the answer is the member's password answer, checked as the SQLite provider's ResetPassword
    ''' checks it, but without resetting the password.
    ''' </summary>
    Public Function CheckPasswordAnswer(ByVal username As String, ByVal answer As String) As Boolean
        ' A wrong answer here is not counted and locks nobody out. Nothing is written to the
        ' store.
        Using cn As New SqliteConnection(connectionString), cmd As SqliteCommand = cn.CreateCommand()
            ' The stored answer is read in the form inner saved it, scoped to the current
            ' ApplicationName.
            cmd.CommandText = "SELECT PasswordAnswer FROM Users WHERE Username = @Username AND ApplicationName = @ApplicationName"
            cmd.Parameters.AddWithValue("@Username", username)
            cmd.Parameters.AddWithValue("@ApplicationName", ApplicationName)
            cn.Open()
            Dim stored As Object = cmd.ExecuteScalar()
            ' No matching member (ExecuteScalar gives Nothing) and a member without an answer
            ' (DBNull) both count as a wrong answer.
            If stored Is Nothing OrElse IsDBNull(stored) Then Return False
            ' Calls inner's non-public CheckPassword with the typed answer and the stored value,
            ' in that order. The comparison therefore follows inner's own password format, whether
            ' clear, hashed or encrypted.
            Return CBool(inner.GetType().GetMethod("CheckPassword", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(inner, New Object() {answer, stored}))
        End Using
    End Function

    Public Overrides Function UnlockUser(ByVal userName As String) As Boolean
        ' The count is reset only after inner has unlocked the member, so an unknown or unchanged
        ' user returns False with nothing written.
        If Not inner.UnlockUser(userName) Then Return False
        ' With the count at 0, the member's next wrong password in ValidateUser starts a fresh
        ' window instead of adding to the old count.
        ResetFailedPasswordAttemptCount(userName)
        Return True
    End Function

    ''' <summary>
    ''' Only the count is zeroed; the window start is left alone. ValidateUser treats a count of 0
    ''' as a new window anyway. An unknown username updates no rows and raises no error.
    ''' </summary>
    Private Sub ResetFailedPasswordAttemptCount(ByVal username As String)
        Using cn As New SqliteConnection(connectionString), cmd As SqliteCommand = cn.CreateCommand()
            cmd.CommandText = "UPDATE Users SET FailedPasswordAttemptCount = 0 WHERE Username = @Username AND ApplicationName = @ApplicationName"
            cmd.Parameters.AddWithValue("@Username", username)
            cmd.Parameters.AddWithValue("@ApplicationName", ApplicationName)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Overrides Sub UpdateUser(ByVal user As MembershipUser)
        inner.UpdateUser(user)
    End Sub

    Public Overrides Function ValidateUser(ByVal username As String, ByVal password As String) As Boolean
        ' A right password clears any earlier failures, so they never carry over to a later wrong
        ' one.
        If inner.ValidateUser(username, password) Then
            ResetFailedPasswordAttemptCount(username)
            Return True
        End If
        ' Taken once, so the window test, the new window start and LastLockedOutDate all use the
        ' same instant.
        Dim now As DateTime = DateTime.Now
        Using cn As New SqliteConnection(connectionString), cmd As SqliteCommand = cn.CreateCommand()
            ' One command serves both the SELECT and the later UPDATE. The parameters added here
            ' are shared by both statements.
            cmd.Parameters.AddWithValue("@Username", username)
            cmd.Parameters.AddWithValue("@ApplicationName", ApplicationName)
            cmd.Parameters.AddWithValue("@Now", now)
            cn.Open()
            ' A wrong password of a member that is not locked out yet.
            cmd.CommandText = "SELECT FailedPasswordAttemptCount, FailedPasswordAttemptWindowStart FROM Users WHERE Username = @Username AND ApplicationName = @ApplicationName AND IsLockedOut = 0"
            Dim count As Integer, windowStart As DateTime
            Using reader As SqliteDataReader = cmd.ExecuteReader()
                ' No row means an unknown user or a member already locked out. Either way nothing
                ' is counted and the result is False.
                If Not reader.Read() Then Return False
                ' A NULL count becomes 0 and a NULL window start becomes MinValue. Both send the
                ' next test into the fresh-window branch.
                count = If(reader.IsDBNull(0), 0, reader.GetInt32(0))
                windowStart = If(reader.IsDBNull(1), DateTime.MinValue, reader.GetDateTime(1))
            End Using
            ' Example with a 10-minute window and a maximum of 5: window start 10:00 and count 2.
            ' At 10:05 the window end (10:10) is not before now, so the count becomes 3. At 10:12
            ' the window has ended, so the count becomes 1 and the window restarts at 10:12.
            If count = 0 OrElse windowStart.AddMinutes(PasswordAttemptWindow) < now Then
                count = 1
                windowStart = now
            Else
                count += 1
            End If
            cmd.Parameters.AddWithValue("@Count", count)
            cmd.Parameters.AddWithValue("@WindowStart", windowStart)
            ' True once the new count reaches the maximum. Example: the fifth failure inside one
            ' window, with a maximum of 5, locks the member.
            cmd.Parameters.AddWithValue("@IsLockedOut", count >= MaxInvalidPasswordAttempts)
            ' LastLockedOutDate is overwritten only on the failure that locks; otherwise the CASE
            ' keeps its old value.
            cmd.CommandText = "UPDATE Users SET FailedPasswordAttemptCount = @Count, FailedPasswordAttemptWindowStart = @WindowStart, IsLockedOut = @IsLockedOut, LastLockedOutDate = CASE WHEN @IsLockedOut THEN @Now ELSE LastLockedOutDate END WHERE Username = @Username AND ApplicationName = @ApplicationName"
            cmd.ExecuteNonQuery()
        End Using
        ' Every wrong password returns False, whether or not it was counted.
        Return False
    End Function
End Class
