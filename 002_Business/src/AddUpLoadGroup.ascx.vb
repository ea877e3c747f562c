Partial Class Control_AddUpLoadGroup
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Runs on every load and does nothing, so controls keep their declared settings.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
