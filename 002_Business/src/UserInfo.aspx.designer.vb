Partial Public Class user_UserInfo

    '''<summary>
    '''Panel1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected Panel1 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lookuserother1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected lookuserother1 As Global.ASP.control_lookuserinfo_other_ascx

    '''<summary>
    '''lookuserinfo1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected lookuserinfo1 As Global.ASP.control_lookuserinfo_ascx

    '''<summary>
    '''ASPxPageControl1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected ASPxPageControl1 As Global.DevExpress.Web.ASPxTabControl.ASPxPageControl
End Class
