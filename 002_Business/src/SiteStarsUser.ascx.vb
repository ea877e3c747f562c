' User control whose empty load handler adds no behaviour of its own.
Partial Class Control_SiteStarsUser
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
