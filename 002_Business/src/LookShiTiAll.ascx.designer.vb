Option Strict On
Option Explicit On


Partial Public Class Control_LookShiTiAll

    '''<summary>
    '''ASPxGridView1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected ASPxGridView1 As Global.DevExpress.Web.ASPxGridView.ASPxGridView

    '''<summary>
    '''SqlDataSource1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''SqlDataSource_user 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected SqlDataSource_user As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''SqlDataSource_tixing 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected SqlDataSource_tixing As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''SqlDataSource_nandu 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected SqlDataSource_nandu As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''ShowUserInfo1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected ShowUserInfo1 As Global.ASP.control_showuserinfo_ascx

    '''<summary>
    '''WordContent1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected WordContent1 As Global.ASP.control_wordcontent_ascx

    '''<summary>
    '''CreateShiJuan1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致与设计器兼容性出现问题。
    '''</remarks>
    Protected CreateShiJuan1 As Global.ASP.control_createshijuanwindow_ascx
End Class
