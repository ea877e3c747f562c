' Holds no logic; control_siteuserfiles_ascx, which derives from this class, builds and binds the
' hot-files list.
Partial Public Class Control_SiteUserFiles
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
