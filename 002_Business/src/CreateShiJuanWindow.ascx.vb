Partial Class Control_CreateShiJuanWindow
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Bound to Load only through AutoEventWireup name matching, since no Handles clause exists.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
