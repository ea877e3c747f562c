Imports System.Web.Security

Partial Class Control_LookShiTiFolder
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Column captions for the four 范围 groups come from ShiTiInfo.GetGroupName and are set only
        ' on the first request, not on postbacks.
        If Not Page.IsPostBack Then
            '设置自定义内容
            ASPxGridView1.Columns("范围1").Caption = ShiTiInfo.GetGroupName(Page, "范围1")
            ASPxGridView1.Columns("范围2").Caption = ShiTiInfo.GetGroupName(Page, "范围2")
            ASPxGridView1.Columns("范围3").Caption = ShiTiInfo.GetGroupName(Page, "范围3")
            ASPxGridView1.Columns("范围4").Caption = ShiTiInfo.GetGroupName(Page, "范围4")
        End If
        Try
            ' The current member's stored value is read as a comma-separated list of IDs, and the
            ' query is rebuilt from it on every load.
            Dim strFolder As String = Business.UserInfoClass.GetShiTiFolderString(Membership.GetUser.UserName)
            If String.IsNullOrEmpty(strFolder.Trim()) Then
                strFolder = "0"
            End If
            Dim folderIds As New List(Of String)
            For Each part As String In strFolder.Split(","c)
                Dim folderId As Long
                ' Each part is kept only if it parses as a Long and is rewritten from the parsed
                ' value. For example, "12, x,7" yields 12 and 7.
                If Long.TryParse(part.Trim(), folderId) Then
                    folderIds.Add(folderId.ToString())
                End If
            Next
            ' Falling back to "0" keeps the IN list non-empty, since IN() would be invalid SQL.
            If folderIds.Count = 0 Then
                folderIds.Add("0")
            End If
            ' The parsed IDs are matched against the ID column of shiti itself.
            Dim strSelect As String = String.Format("SELECT [ID], [添加者], [范围1], [范围2], [范围3], [范围4], [题型], [难度], [来源], [修改日期], [添加日期], [描述], [知识点] FROM [shiti] WHERE ID IN({0})", String.Join(",", folderIds))
            SqlDataSource1.SelectCommand = strSelect
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
