Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class control_createshijuanwindow_ascx
        Inherits Business.Control_CreateShiJuanWindow

        ''' <summary>
        ''' Shared by every instance, so the string resource is read once, by the first instance
        ''' constructed.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/CreateShiJuanWindow.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Client scripts reach this 620 by 420 pixel popup through the global name
        ''' "shiJuanWizard". It can be dragged and resized, and its close button closes it.
        ''' </summary>
        Private Function __BuildControlASPxPopupControl1() As DevExpress.Web.ASPxPopupControl.ASPxPopupControl
            Dim popup As New DevExpress.Web.ASPxPopupControl.ASPxPopupControl()
            Me.ASPxPopupControl1 = popup
            popup.ApplyStyleSheetSkin(Me.Page)
            popup.ID = "ASPxPopupControl1"
            popup.HeaderText = "创建试卷向导"
            popup.ClientInstanceName = "shiJuanWizard"
            popup.Height = New Unit(420.0, UnitType.Pixel)
            popup.Width = New Unit(620.0, UnitType.Pixel)
            popup.AllowDragging = True
            popup.AllowResize = True
            popup.CloseAction = DevExpress.Web.ASPxClasses.CloseAction.CloseButton
            Return popup
        End Function

        Private Sub __BuildControlTree(ByVal __ctrl As control_createshijuanwindow_ascx)
            Dim parser As IParserAccessor = __ctrl
            ' Offset 35199 and length 327 into the shared string resource. They must match the
            ' resource that __stringResource points to.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(35199, 327, False))
            Dim popup As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = Me.__BuildControlASPxPopupControl1()
            parser.AddParsedSubObject(popup)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' The pointer must be set before the tree is built, because the resource-based literal
        ''' reads from it.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
