Imports System.Collections.Specialized

''' <summary>
''' Mono's SQLite membership provider, reached through this class because its own
''' GetNumberOfUsersOnline casts SQLite's 64-bit count to Int32 and always fails; the online count
''' is taken from the members' IsOnline instead; and because it never checks minRequiredPasswordLength,
''' CreateUser and ChangePassword refuse shorter passwords here. Everything else is the SQLite provider's.
''' </summary>
Public Class OnlineMembershipProvider
    Inherits MembershipProvider

    Private inner As MembershipProvider = CType(Activator.CreateInstance(Type.GetType("System.Web.Security.SqliteMembershipProvider, System.Web"), True), MembershipProvider)

    Public Overrides Sub Initialize(ByVal name As String, ByVal config As NameValueCollection)
        MyBase.Initialize(name, New NameValueCollection())
        inner.Initialize(name, config)
    End Sub

    Public Overrides Function GetNumberOfUsersOnline() As Integer
        Dim total As Integer
        Dim online As Integer = 0
        For Each user As MembershipUser In inner.GetAllUsers(0, Integer.MaxValue, total)
            If user.IsOnline Then online += 1
        Next
        Return online
    End Function

    Public Overrides Property ApplicationName() As String
        Get
            Return inner.ApplicationName
        End Get
        Set(ByVal value As String)
            inner.ApplicationName = value
        End Set
    End Property

    Public Overrides Function ChangePassword(ByVal username As String, ByVal oldPassword As String, ByVal newPassword As String) As Boolean
        If newPassword Is Nothing OrElse newPassword.Length < MinRequiredPasswordLength Then Throw New ArgumentException("新密码最少为 " & MinRequiredPasswordLength & " 个字符！", "newPassword")
        Return inner.ChangePassword(username, oldPassword, newPassword)
    End Function

    Public Overrides Function ChangePasswordQuestionAndAnswer(ByVal username As String, ByVal password As String, ByVal newPasswordQuestion As String, ByVal newPasswordAnswer As String) As Boolean
        Return inner.ChangePasswordQuestionAndAnswer(username, password, newPasswordQuestion, newPasswordAnswer)
    End Function

    Public Overrides Function CreateUser(ByVal username As String, ByVal password As String, ByVal email As String, ByVal passwordQuestion As String, ByVal passwordAnswer As String, ByVal isApproved As Boolean, ByVal providerUserKey As Object, ByRef status As MembershipCreateStatus) As MembershipUser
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

    Public Overrides ReadOnly Property MinRequiredPasswordLength() As Integer
        Get
            Return inner.MinRequiredPasswordLength
        End Get
    End Property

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
        Try
            Return inner.ResetPassword(username, answer)
        Catch ex As InvalidOperationException When ex.Source = "Mono.Data.Sqlite"
            ' A wrong answer: the SQLite provider's failure count never opens its connection and throws this instead.
            Throw New MembershipPasswordException("问题答案错误！", ex)
        End Try
    End Function

    Public Overrides Function UnlockUser(ByVal userName As String) As Boolean
        Return inner.UnlockUser(userName)
    End Function

    Public Overrides Sub UpdateUser(ByVal user As MembershipUser)
        inner.UpdateUser(user)
    End Sub

    Public Overrides Function ValidateUser(ByVal username As String, ByVal password As String) As Boolean
        Return inner.ValidateUser(username, password)
    End Function
End Class
