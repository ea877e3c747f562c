''' <summary>
''' On the first load it switches the master page's page control to tab index 3. Postbacks leave the
''' tab untouched here.
''' </summary>
Public Class user_LookUpLoadFiles_My
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected LookUpLoadFiles_My1 As Global.ASP.control_lookuploadfiles_my_ascx

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not Page.IsPostBack) Then
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = Master.FindControl("ASPxPageControl1")
            pageControl.ActiveTabIndex = 3
        End If

    End Sub
End Class
