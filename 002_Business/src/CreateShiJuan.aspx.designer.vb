Option Strict On
Option Explicit On


Partial Public Class CreateShiJuan

    Protected ASPxListBox1 As Global.DevExpress.Web.ASPxEditors.ASPxListBox

    Protected PanelContent1 As Global.DevExpress.Web.ASPxRoundPanel.PanelContent

    Protected ASPxRoundPanel1 As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel

    Protected ObjectDataSource1 As Global.System.Web.UI.WebControls.ObjectDataSource

    Protected HiddenField_idList As Global.System.Web.UI.WebControls.HiddenField

    Protected WizardStep1 As Global.System.Web.UI.WebControls.WizardStep

    Protected Table1 As Global.System.Web.UI.WebControls.Table

    Protected PanelContent2 As Global.DevExpress.Web.ASPxRoundPanel.PanelContent

    Protected ASPxRoundPanel2 As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel

    Protected WizardStep2 As Global.System.Web.UI.WebControls.WizardStep

    Protected ASPxComboBox_ShiJuanNormal As Global.DevExpress.Web.ASPxEditors.ASPxComboBox

    Protected ASPxTextBox_Title As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    Protected ASPxTextBox_SubTitle As Global.DevExpress.Web.ASPxEditors.ASPxTextBox

    Protected ASPxRadioButtonList_Main As Global.DevExpress.Web.ASPxEditors.ASPxRadioButtonList

    Protected ASPxRadioButtonList_Sub As Global.DevExpress.Web.ASPxEditors.ASPxRadioButtonList

    Protected PanelContent3 As Global.DevExpress.Web.ASPxRoundPanel.PanelContent

    Protected ASPxRoundPanel3 As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel

    Protected WizardStep3 As Global.System.Web.UI.WebControls.WizardStep

    Protected ASPxCheckBox_ShiJuan As Global.DevExpress.Web.ASPxEditors.ASPxCheckBox

    Protected ASPxCheckBox_DaAn As Global.DevExpress.Web.ASPxEditors.ASPxCheckBox

    Protected ASPxCheckBox_DaTiCa As Global.DevExpress.Web.ASPxEditors.ASPxCheckBox

    Protected PanelContent4 As Global.DevExpress.Web.ASPxRoundPanel.PanelContent

    Protected ASPxRoundPanel4 As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel

    Protected WizardStep4 As Global.System.Web.UI.WebControls.WizardStep

    Protected Wizard1 As Global.System.Web.UI.WebControls.Wizard

    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
