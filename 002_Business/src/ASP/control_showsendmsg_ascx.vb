' Builds the child controls of the ShowSendMsg user control at run time. The constructor reads the
' shared string resource once, and FrameworkInitialize points the control at that resource before
' building the tree. The tree holds, in order, a literal drawn from the resource, a draggable
' popup window and a line break.
Imports Business
Namespace Global.ASP
    Public Class control_showsendmsg_ascx
        Inherits Control_ShowSendMsg

        ''' <summary>
        ''' Shared by all instances, so only the first constructor call reads the resource and later
        ''' instances reuse it.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/ShowSendMsg.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Assigns the popup to the inherited ASPxPopupControl2 field so the base class can reach
        ''' it. The window is 364 by 234 pixels, closes only through its close button, and client
        ''' script finds it as SendMsgWindow.
        ''' </summary>
        Private Function __BuildControlASPxPopupControl2() As DevExpress.Web.ASPxPopupControl.ASPxPopupControl
            Dim popup As New DevExpress.Web.ASPxPopupControl.ASPxPopupControl()
            ASPxPopupControl2 = popup
            popup.ApplyStyleSheetSkin(Me.Page)
            popup.ID = "ASPxPopupControl2"
            popup.ClientInstanceName = "SendMsgWindow"
            popup.Height = New System.Web.UI.WebControls.Unit(234.0R, System.Web.UI.WebControls.UnitType.Pixel)
            popup.Width = New System.Web.UI.WebControls.Unit(364.0R, System.Web.UI.WebControls.UnitType.Pixel)
            popup.AllowDragging = True
            popup.CloseAction = DevExpress.Web.ASPxClasses.CloseAction.CloseButton
            popup.HeaderText = "传纸条"
            Return popup
        End Function

        Private Sub __BuildControlTree(ByVal ctrl As control_showsendmsg_ascx)
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34830, 369, False))
            Dim popup As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = __BuildControlASPxPopupControl2()
            parser.AddParsedSubObject(popup)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before __BuildControlTree, because the literal created there is read from
            ' this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
