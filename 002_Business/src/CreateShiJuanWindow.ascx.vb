Partial Class Control_CreateShiJuanWindow
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Empty; AutoEventWireup finds this handler by name and runs it on every load.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
