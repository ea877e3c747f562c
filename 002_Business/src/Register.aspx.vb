''' <summary>
''' Session-enabled page whose Page_Load handler does nothing.
''' </summary>
Public Class Register
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
