' Code-behind that selects a tab in the master page's page control on first load and builds
' per-user unlock and delete link markup; each link escapes the user name for a single-quoted
' JavaScript string, then HTML-encodes it for the double-quoted onclick attribute.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxTabControl




Partial Public Class admin_LookAllUser
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only on the first request, so postbacks keep whatever tab is active.
        If Page.IsPostBack = False Then
            Dim pagecontrol As ASPxPageControl = Master.FindControl("ASPxPageControl1")
            pagecontrol.ActiveTabIndex = 5

        End If
    End Sub
    Public Function GetUnLockLink(ByVal IsLock As Boolean, ByVal UserName As String) As String
        If IsLock = True Then
            Return "<a href='javascript:void(0)' onclick=""UnLockUser('" & HttpUtility.HtmlEncode(JsEscape(UserName)) & "')"">解锁</a>"
        Else
            Return "否"
        End If
    End Function

    Public Function GetDeleteUserLink(ByVal UserName As String) As String

        Dim deleteLink As String = String.Empty
        ' Trailing spaces are trimmed before the role check; users in "admin" get a single space
        ' instead of a delete link.
        If Roles.IsUserInRole(UserName.TrimEnd(), "admin") = False Then
            deleteLink = "<a href='javascript:void(0)' onclick=""DeleteUser('" & HttpUtility.HtmlEncode(JsEscape(UserName)) & "')""><IMG SRC='../img/del.gif' border='0' title='删除此用户'/></a>"
        Else
            deleteLink = " "
        End If

        Return deleteLink

    End Function

    Private Shared Function JsEscape(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        ' Backslashes are doubled first so the backslashes added for quotes are not doubled again;
        ' O'Brien becomes O\'Brien.
        Return value.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function
End Class
