Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class control_userstatus_ascx
        Inherits Business.Control_UserStatus

        ''' <summary>
        ''' Shared by all instances. Only the first constructed instance loads the string resource,
        ''' and later instances reuse it.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/UserStatus.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' The text "ASPxLabel" is shown as is unless other code replaces it at run time.
        ''' </summary>
        Private Function __BuildControlASPxLabel1() As DevExpress.Web.ASPxEditors.ASPxLabel
            Dim label As New DevExpress.Web.ASPxEditors.ASPxLabel()
            Me.ASPxLabel1 = label
            ' Applies the page's stylesheet theme to the label before its own properties are set,
            ' so the values set below take precedence.
            label.ApplyStyleSheetSkin(Me.Page)
            label.ID = "ASPxLabel1"
            label.Text = "ASPxLabel"
            Return label
        End Function

        Private Function __BuildControlImage1() As Image
            Dim icon As New Image()
            Me.Image1 = icon
            icon.ApplyStyleSheetSkin(Me.Page)
            icon.ID = "Image1"
            icon.ImageUrl = "../img/png/16/baloom.png"
            Return icon
        End Function

        Private Function __BuildControlHyperLink1() As HyperLink
            Dim link As New HyperLink()
            Me.HyperLink1 = link
            link.ApplyStyleSheetSkin(Me.Page)
            link.ID = "HyperLink1"
            ' The count starts at 0 in the text. Any real message count has to be written into
            ' HyperLink1 at run time.
            link.Text = "消息(0)"
            link.NavigateUrl = "~/user/LookUserMsg.aspx"
            link.ForeColor = System.Drawing.Color.FromArgb(255, 153, 102)
            link.Font.Bold = False
            Return link
        End Function

        ''' <summary>
        ''' A fixed 200×17 pixel box holding the label, image and link in that order. Whitespace
        ''' literals separate them, and a trailing "|" follows the link.
        ''' </summary>
        Private Function __BuildControlPanel1() As Panel
            Dim statusPanel As New Panel()
            Me.Panel1 = statusPanel
            statusPanel.ApplyStyleSheetSkin(Me.Page)
            statusPanel.ID = "Panel1"
            statusPanel.Height = New Unit(17.0, UnitType.Pixel)
            statusPanel.Width = New Unit(200.0, UnitType.Pixel)
            Dim parser As IParserAccessor = statusPanel
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim label As DevExpress.Web.ASPxEditors.ASPxLabel = Me.__BuildControlASPxLabel1()
            parser.AddParsedSubObject(label)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "   " & vbCrLf & "    "))
            Dim icon As Image = Me.__BuildControlImage1()
            parser.AddParsedSubObject(icon)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim link As HyperLink = Me.__BuildControlHyperLink1()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl("|" & vbCrLf & "  " & vbCrLf & "    "))
            Return statusPanel
        End Function

        ''' <summary>
        ''' The panel is the control's only element apart from a closing line break.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As control_userstatus_ascx)
            Dim statusPanel As Panel = Me.__BuildControlPanel1()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(statusPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' The resource pointer is set before the tree is built, so any resource-based literal
        ''' created during the build can read from it.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
