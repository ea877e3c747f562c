' On first load only, selects tab index 3 of the master page's ASPxPageControl1. Postbacks keep
' the current tab.
Imports DevExpress.Web.ASPxClasses
Partial Class user_LookUpLoadFiles
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            Dim ctrl As DevExpress.Web.ASPxTabControl.ASPxPageControl = Master.FindControl("ASPxPageControl1")
            ctrl.ActiveTabIndex = 3
        End If

    End Sub
End Class
