Option Strict On
Option Explicit On

Partial Public Class Control_SiteNews
    Protected Panel_Edit As Global.System.Web.UI.WebControls.Panel
    Protected Repeater1 As Global.System.Web.UI.WebControls.Repeater
    Protected ASPxPager1 As Global.DevExpress.Web.ASPxPager.ASPxPager
End Class
