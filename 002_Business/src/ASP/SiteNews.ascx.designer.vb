Option Strict On
Option Explicit On


Imports Business
Namespace Global.ASP
Partial Public Class control_sitenews_ascx

    '''<summary>
    '''Panel_Edit 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Panel_Edit As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Repeater1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Repeater1 As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''ASPxPager1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ASPxPager1 As Global.DevExpress.Web.ASPxPager.ASPxPager
End Class
End Namespace
