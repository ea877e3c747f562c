Option Strict On
Option Explicit On

Partial Public Class user_ShitiIdListToFolder

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
