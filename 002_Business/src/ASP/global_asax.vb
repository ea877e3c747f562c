Imports Business
Imports System.Web.SessionState
Imports System.Web.Security

Namespace Global.ASP
Public Class global_asax
    Inherits System.Web.HttpApplication

    Private Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' 在应用程序启动时引发
    End Sub

    Private Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' 在应用程序关闭时引发
    End Sub

    Private Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Mono names the charset of a text/html answer only once Response.Charset has been read;
        ' without it a browser reads the UTF-8 pages that have no meta charset as Latin-1.
        Dim charset As String = Response.Charset
    End Sub

    Private Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        ' 在出现错误时引发
    End Sub

    Private Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' 在会话开始时引发
    End Sub

    Private Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' 在会话结束时引发
    End Sub

    Public Overrides Function GetVaryByCustomString(ByVal context As System.Web.HttpContext, ByVal arg As String) As String
        If arg.ToLower() = "username" Then  '按用户缓存
            ' Mono's output cache keys a POST without its form values: a postback is never answered from the cache.
            If context.Request.HttpMethod = "POST" Then Return Guid.NewGuid().ToString()
            ' ASP.NET answers a VaryByCustom page with "Vary: *", so browsers never reuse it; Mono does not.
            context.Response.AppendHeader("Vary", "*")
            If Membership.GetUser Is Nothing Then
                Return "None"
            Else
                Dim strUser As String = Membership.GetUser().UserName  '获取登录用户名
                If Roles.IsUserInRole(strUser, "admin") Then '管理员随机，不要缓存了
                    Return New Random().Next().ToString()
                Else
                    Return strUser
                End If
            End If
        Else
            Return MyBase.GetVaryByCustomString(context, arg)
        End If
    End Function

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property
End Class
End Namespace
