Partial Public Class user_LookShiTiFolder

    '''<summary>
    '''LookShiTiFolder1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected LookShiTiFolder1 As Global.ASP.control_lookshitifolder_ascx
End Class
