Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.UI.WebControls
Imports System.Threading
Imports System.Web.Security
Imports System.Web.Caching

''' <summary>
''' ScriptService lets ASP.NET AJAX client script call these WebMethods directly.
''' </summary>
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<ScriptService()> _
Public Class WebService
    Inherits System.Web.Services.WebService

    <WebMethod()> _
    Public Function HelloWorld() As String
        Thread.Sleep(5000)
        Return "Hello World"
    End Function

    ''' <summary>
    ''' Empty or Nothing names give False without a lookup; otherwise any membership account found
    ''' for the name with trailing spaces removed gives True.
    ''' </summary>
    <WebMethod()> _
    Public Function HaveUser(ByVal username As String) As Boolean
        If String.IsNullOrEmpty(username) Then
            Return False
        End If
        Dim users As MembershipUserCollection = Membership.FindUsersByName(username.TrimEnd())
        If users.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' GetUserNameByEmail returns no name for an unknown address, which becomes False.
    ''' </summary>
    <WebMethod()> _
    Public Function HaveEmail(ByVal email As String) As Boolean
        If String.IsNullOrEmpty(email) Then
            Return False
        End If
        Dim userName As String = Membership.GetUserNameByEmail(email.TrimEnd())
        If String.IsNullOrEmpty(userName) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The membership account is created first and the [user] row second; when AddUser returns
    ''' False the account is deleted again so the two stores stay in step, and a Nothing argument
    ''' throws at TrimEnd.
    ''' </summary>
    <WebMethod()> _
    Public Function RegisterUser(ByVal username As String, ByVal psd As String, ByVal ask As String, ByVal answer As String, ByVal email As String) As Boolean
        Thread.Sleep(5000)
        Dim status As MembershipCreateStatus
        Membership.CreateUser(username.TrimEnd(), psd.TrimEnd(), email.TrimEnd(), ask.TrimEnd(), answer.TrimEnd(), True, status)
        If status = MembershipCreateStatus.Success Then
            If UserInfoClass.AddUser(username.TrimEnd()) Then
                Return True
            Else '失败，要删除
                Membership.DeleteUser(username.TrimEnd())
                Return False
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Only callers in the "admin" role get past this check; the [user] row is removed before the
    ''' membership account, and a False from either step returns False.
    ''' </summary>
    <WebMethod()> _
    Public Function DeleteUser(ByVal username As String) As Boolean
        If String.IsNullOrEmpty(username) OrElse Not Me.User.IsInRole("admin") Then
            Return False
        End If
        Dim result As Boolean = UserInfoClass.DeleteUser(username.TrimEnd())
        If result Then
            If Membership.DeleteUser(username.TrimEnd()) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Restricted to the "admin" role; an unknown user name returns False, otherwise the result
    ''' comes from MembershipUser.UnlockUser.
    ''' </summary>
    <WebMethod()> _
    Public Function UnLockUser(ByVal username As String) As Boolean
        Dim result As Boolean = False
        If String.IsNullOrEmpty(username) OrElse Not Me.User.IsInRole("admin") Then
            Return result
        End If
        Dim user As MembershipUser = Membership.GetUser(username.TrimEnd())
        If user Is Nothing Then
            Return result
        End If
        result = user.UnlockUser()
        Return result
    End Function

End Class
