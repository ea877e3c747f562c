' On first load only, selects tab index 1 of the master page's ASPxPageControl1. Postbacks are
' left untouched.
Partial Class user_UserInfo
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            Dim ctrl As DevExpress.Web.ASPxTabControl.ASPxPageControl = Master.FindControl("ASPxPageControl1")
            ctrl.ActiveTabIndex = 1
        End If
    End Sub

End Class
