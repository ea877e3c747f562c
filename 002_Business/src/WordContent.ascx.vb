' Code-behind user control whose only member is an empty load handler.
Partial Class Control_WordContent
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
