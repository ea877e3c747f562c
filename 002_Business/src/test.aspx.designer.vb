Option Strict On
Option Explicit On

Partial Public Class test
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
End Class
