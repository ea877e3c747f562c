Option Strict On
Option Explicit On

Partial Public Class user_LookUserMsg

    '''<summary>
    '''ASPxDataView1 control.
    '''</summary>
    Protected ASPxDataView1 As Global.DevExpress.Web.ASPxDataView.ASPxDataView

    '''<summary>
    '''SqlDataSource1 control.
    '''</summary>
    Protected SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''ShowUserInfo1 control.
    '''</summary>
    Protected ShowUserInfo1 As Global.ASP.control_showuserinfo_ascx

    '''<summary>
    '''ShowSendMsg1 control.
    '''</summary>
    Protected ShowSendMsg1 As Global.ASP.control_showsendmsg_ascx
End Class
