Option Strict On
Option Explicit On

Partial Public Class GetHeadPic
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
End Class
