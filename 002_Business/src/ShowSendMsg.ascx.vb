' Code-behind with an empty load handler; control_showsendmsg_ascx builds its popup.
Partial Class Control_ShowSendMsg
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

End Class
