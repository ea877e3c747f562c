Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class control_wordcontent_ascx
        Inherits Business.Control_WordContent

        ''' <summary>
        ''' Shared across instances and filled by the first constructor call only.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/WordContent.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' The panel fills the popup. Its whole content is a slice of the string resource, given by
        ''' offset and length, and those numbers must match the resource exactly.
        ''' </summary>
        Private Function __BuildControlPanel1() As Panel
            Dim contentPanel As New Panel()
            Me.Panel1 = contentPanel
            contentPanel.ApplyStyleSheetSkin(Me.Page)
            contentPanel.ID = "Panel1"
            contentPanel.Height = New Unit(100.0, UnitType.Percentage)
            contentPanel.Width = New Unit(100.0, UnitType.Percentage)
            Dim parser As IParserAccessor = contentPanel
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28158, 1830, False))
            Return contentPanel
        End Function

        ''' <summary>
        ''' The panel is added straight to the popup's Controls collection rather than through the
        ''' parser interface.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal __ctrl As ControlCollection)
            Dim contentPanel As Panel = Me.__BuildControlPanel1()
            __ctrl.Add(contentPanel)
        End Sub

        ''' <summary>
        ''' Client script reaches the popup as ContentWindow, not by its server ID. It opens at
        ''' 750×520 pixels and can be dragged and resized.
        ''' </summary>
        Private Function __BuildControlASPxPopupControl1() As DevExpress.Web.ASPxPopupControl.ASPxPopupControl
            Dim popup As New DevExpress.Web.ASPxPopupControl.ASPxPopupControl()
            Me.ASPxPopupControl1 = popup
            popup.ApplyStyleSheetSkin(Me.Page)
            popup.ID = "ASPxPopupControl1"
            popup.Height = New Unit(520.0, UnitType.Pixel)
            popup.Width = New Unit(750.0, UnitType.Pixel)
            popup.ClientInstanceName = "ContentWindow"
            popup.AllowDragging = True
            popup.AllowResize = True
            popup.HeaderText = "试题查看与编辑 "
            Me.__BuildControl__control2(popup.Controls)
            Return popup
        End Function

        ''' <summary>
        ''' A resource-based literal comes first, and then the popup follows it in markup order.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_wordcontent_ascx)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29988, 1767, False))
            Dim popup As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = Me.__BuildControlASPxPopupControl1()
            parser.AddParsedSubObject(popup)
        End Sub

        ''' <summary>
        ''' The resource pointer must be set before building, because both resource-based literals
        ''' read from it.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
