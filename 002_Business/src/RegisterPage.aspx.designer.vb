Option Strict On
Option Explicit On


Partial Public Class RegisterPage

    '''<summary>
    '''ASPxTextBox_UserCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents ASPxTextBox_UserCode As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    '''<summary>
    '''ASPxTextBox_Key1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents ASPxTextBox_Key1 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    '''<summary>
    '''ASPxTextBox_Key2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents ASPxTextBox_Key2 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    '''<summary>
    '''ASPxTextBox_Key3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents ASPxTextBox_Key3 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    '''<summary>
    '''ASPxTextBox_Key4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents ASPxTextBox_Key4 As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    '''<summary>
    '''Button1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ASPxRoundPanel1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents ASPxRoundPanel1 As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
End Class
