Imports ShiTiBLL.Business

Partial Public Class user_LookShiTi
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On the first request only, this selects tab index 2 of the master page's ASPxPageControl1.
    ''' Postbacks keep whichever tab the control restored.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If Page.IsPostBack = False Then

            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = CType(Master.FindControl("ASPxPageControl1"), DevExpress.Web.ASPxTabControl.ASPxPageControl)
            pageControl.ActiveTabIndex = 2

        End If

    End Sub


    Protected Sub ASPxNavBar1_ItemClick(ByVal source As Object, ByVal e As DevExpress.Web.ASPxNavBar.NavBarItemEventArgs)

        ' Only the navigation item labelled 我的试题 turns on bIsUserEdit for LookShiTiAll1. Any other
        ' item turns it off.
        If e.Item.Text = "我的试题" Then

            LookShiTiAll1.bIsUserEdit = True
        Else
            LookShiTiAll1.bIsUserEdit = False
        End If

    End Sub

End Class
