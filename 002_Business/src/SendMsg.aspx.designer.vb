Option Strict On
Option Explicit On

Partial Public Class user_SendMsg
    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected Label1 As Global.System.Web.UI.WebControls.Label
    Protected TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected Button1 As Global.System.Web.UI.WebControls.Button
End Class
