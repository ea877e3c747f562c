Option Strict On
Option Explicit On


Partial Public Class ErrorMsg
    Protected WithEvents ASPxLabel1 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected WithEvents ASPxLabel_msg As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel
    Protected WithEvents ASPxRoundPanel1 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
End Class
