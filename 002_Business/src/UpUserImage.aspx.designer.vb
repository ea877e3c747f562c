Option Strict On
Option Explicit On

Partial Public Class user_UpUserImage
    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected FileUpload1 As Global.System.Web.UI.WebControls.FileUpload
    Protected Button1 As Global.System.Web.UI.WebControls.Button
    Protected Label1 As Global.System.Web.UI.WebControls.Label
End Class
