Imports Business

Namespace Global.ASP
    ''' <summary>
    ''' Page class for LookUpLoadFiles_My.ascx on top of the code-behind class.
    ''' </summary>
    Public Class control_lookuploadfiles_my_ascx
        Inherits Control_LookUpLoadFiles_My

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/LookUpLoadFiles_My.ascx"
        End Sub
    End Class
End Namespace
