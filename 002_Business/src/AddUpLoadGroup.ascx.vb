Partial Class Control_AddUpLoadGroup
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Without a Handles clause, this runs only when AutoEventWireup binds it by name.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
