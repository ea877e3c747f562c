Option Strict On
Option Explicit On


Partial Public Class Message
    Protected WithEvents ASPxLabel1 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected WithEvents ASPxRoundPanel1 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
End Class
