Imports System.Web.Security

Partial Class user_ShitiIdListToFolder
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Buffered output is cleared so the reply body holds only the Boolean result.
        Response.Clear()

        Dim action As String = Request("action")
        Dim idlist As String = Request("list")
        ' Only action is checked; list may still be empty or missing.
        If (String.IsNullOrEmpty(action)) Then
            Throw New Exception("违法操作，没有设置 idlist and action 的相关参数！")
        End If
        ' An action other than del, add or clear leaves this False.
        Dim ret As Boolean = False
        Try
            If (action = "del") Then
                ret = UserInfoClass.DelShiTiFolderString(Membership.GetUser().UserName, idlist)
               
            ElseIf (action = "add") Then
                ret = UserInfoClass.AddShiTiFolderString(Membership.GetUser().UserName, idlist)
            ElseIf (action = "clear") Then
                ret = UserInfoClass.SetShiTiFolderString(Membership.GetUser().UserName, "")
            End If

        Catch ex As Exception
            Throw ex
        End Try
        ' The result is written as the text True or False for the caller to read.
        Response.Write(ret)
        Response.End()

    End Sub

End Class
