Option Strict On
Option Explicit On


Partial Public Class admin_SetShiTiInfo

    '''<summary>
    '''SetUserInfo1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected SetUserInfo1 As Global.ASP.control_setshitiinfo_ascx
End Class
