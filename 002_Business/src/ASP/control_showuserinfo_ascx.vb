Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Builds the user-info control: resource markup, a popup containing a panel with the user
    ''' image, and a nested send-message user control. Each of these is stored in a field inherited
    ''' from Control_ShowUserInfo.
    ''' </summary>
    Public Class control_showuserinfo_ascx
        Inherits Business.Control_ShowUserInfo

        ''' <summary>
        ''' Becomes True on the first construction; later instances reuse __stringResource without
        ''' reading it again.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/ShowUserInfo.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Private Function __BuildControlASPxImage1() As DevExpress.Web.ASPxEditors.ASPxImage
            Dim image As New DevExpress.Web.ASPxEditors.ASPxImage()
            Me.ASPxImage1 = image
            image.ApplyStyleSheetSkin(Me.Page)
            image.ID = "ASPxImage1"
            ' Client script can reach this image through the instance name "userImg", so renaming
            ' it changes that name on the client.
            image.ClientInstanceName = "userImg"
            image.Width = New Unit(100.0, UnitType.Pixel)
            Return image
        End Function

        Private Function __BuildControlPanel1() As Panel
            Dim contentPanel As New Panel()
            Me.Panel1 = contentPanel
            contentPanel.ApplyStyleSheetSkin(Me.Page)
            contentPanel.ID = "Panel1"
            contentPanel.Height = New Unit(100.0, UnitType.Percentage)
            contentPanel.Width = New Unit(100.0, UnitType.Percentage)
            Dim parser As IParserAccessor = contentPanel
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                <table width=""100%"">" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td valign=""top"" width=""101"">" & vbCrLf & "                        "))
            Dim image As DevExpress.Web.ASPxEditors.ASPxImage = Me.__BuildControlASPxImage1()
            parser.AddParsedSubObject(image)
            ' The rest of the panel's markup comes from the shared resource, so the image is the
            ' only server control this method puts in the panel.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(35889, 401, False))
            Return contentPanel
        End Function

        Private Sub __BuildControl__control2(ByVal __ctrl As ControlCollection)
            Dim contentPanel As Panel = Me.__BuildControlPanel1()
            __ctrl.Add(contentPanel)
        End Sub

        ''' <summary>
        ''' Builds a 550 by 190px popup named "userInfoPopWindow" on the client, with a header
        ''' reading "View user information". The panel becomes its content through its Controls
        ''' collection.
        ''' </summary>
        Private Function __BuildControlASPxPopupControl1() As DevExpress.Web.ASPxPopupControl.ASPxPopupControl
            Dim popup As New DevExpress.Web.ASPxPopupControl.ASPxPopupControl()
            Me.ASPxPopupControl1 = popup
            popup.ApplyStyleSheetSkin(Me.Page)
            popup.ID = "ASPxPopupControl1"
            popup.Height = New Unit(190.0, UnitType.Pixel)
            popup.Width = New Unit(550.0, UnitType.Pixel)
            popup.ClientInstanceName = "userInfoPopWindow"
            popup.HeaderText = "查看用户信息"
            Me.__BuildControl__control2(popup.Controls)
            Return popup
        End Function

        Private Function __BuildControlShowSendMsg1() As control_showsendmsg_ascx
            Dim sendMsg As New control_showsendmsg_ascx()
            Me.ShowSendMsg1 = sendMsg
            ' Ties the nested user control to the current page before its ID is set and it is
            ' added to the tree.
            sendMsg.InitializeAsUserControl(Me.Page)
            sendMsg.ID = "ShowSendMsg1"
            Return sendMsg
        End Function

        ''' <summary>
        ''' Render order is resource markup, then the popup, a line break and the send-message
        ''' control.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_showuserinfo_ascx)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(36290, 2026, False))
            Dim popup As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = Me.__BuildControlASPxPopupControl1()
            parser.AddParsedSubObject(popup)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim sendMsg As control_showsendmsg_ascx = Me.__BuildControlShowSendMsg1()
            parser.AddParsedSubObject(sendMsg)
        End Sub

        ''' <summary>
        ''' Sets the resource pointer before building the tree, because both the tree and the panel
        ''' use resource-based literals.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
