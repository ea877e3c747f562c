Public Partial Class MasterPage
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then  '第一次加载的时候加载副标题
            Dim key As New shiti.key
            ' The subtitle is set only on first load and kept across postbacks by the label's view
            ' state; it shows SN.GetAppName() only when key.bIsRightCode accepts SN.GetDbSn().
            If key.bIsRightCode(SN.GetDbSn()) Then
                Label_SubTitle.Text = SN.GetAppName()
            Else
                Label_SubTitle.Text = "V1.2 未注册"
            End If
        End If
    End Sub

    Protected Sub ASPxPageControl1_ActiveTabChanged(ByVal source As Object, ByVal e As DevExpress.Web.ASPxTabControl.TabControlEventArgs)


    End Sub

End Class
