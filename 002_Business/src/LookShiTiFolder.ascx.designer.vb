Partial Public Class Control_LookShiTiFolder

    '''<summary>
    '''ASPxGridView1 控件。
    '''</summary>
    '''<remarks>
    '''修改前请先将其声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected ASPxGridView1 As Global.DevExpress.Web.ASPxGridView.ASPxGridView

    '''<summary>
    '''SqlDataSource1 控件。
    '''</summary>
    '''<remarks>
    '''修改前请先将其声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''ShowUserInfo1 控件。
    '''</summary>
    '''<remarks>
    '''修改前请先将其声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected ShowUserInfo1 As Global.ASP.control_showuserinfo_ascx

    '''<summary>
    '''WordContent1 控件。
    '''</summary>
    '''<remarks>
    '''修改前请先将其声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WordContent1 As Global.ASP.control_wordcontent_ascx

    '''<summary>
    '''CreateShiJuan1 控件。
    '''</summary>
    '''<remarks>
    '''修改前请先将其声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected CreateShiJuan1 As Global.ASP.control_createshijuanwindow_ascx
End Class
