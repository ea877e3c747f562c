' Lets an administrator replace the name that SN.GetAppName returns with a new one passed to
' SN.SetAppName. On the first request the text box is filled with the current name and the
' master's tab control is set to index 5. On postback, Button1_Click checks the entry and saves
' it. The admin_setdaiweiname_aspx class below builds a rounded panel holding a table with the
' text box and button, and wires the button to the handler.
Imports Business
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class admin_SetDaiWeiName
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            ' Filled only on the first request, so on a postback the text box keeps what the user
            ' typed for Button1_Click to read.
            CType(Me.ASPxTextBox1, DevExpress.Web.ASPxEditors.ASPxTextEdit).Text = SN.GetAppName
            Dim pagecontrol As DevExpress.Web.ASPxTabControl.ASPxPageControl = Me.Master.FindControl("ASPxPageControl1")
            pagecontrol.ActiveTabIndex = 5
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Validate()
        Dim AppName As String = CType(Me.ASPxTextBox1, DevExpress.Web.ASPxEditors.ASPxTextEdit).Text
        ' TrimEnd removes only trailing white space. An entry of three spaces becomes empty and is
        ' rejected with an alert, while " A " is saved as " A", keeping its leading space.
        If String.IsNullOrEmpty(AppName.TrimEnd) Then
            ClientScript.RegisterStartupScript(Me.GetType, "er", "<script>alert('名称不能为空！');</script>")
            ' Leaves before SetAppName, so an empty name is never passed on.
            Exit Sub
        End If

        ' The success alert appears only when SetAppName returns True; on False the page returns
        ' with no message.
        If SN.SetAppName(AppName.TrimEnd) Then
            ClientScript.RegisterStartupScript(Me.GetType, "ok", "<script>alert('更新成功!');</script>")
        End If
    End Sub

    Protected Shadows ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
End Class

Namespace Global.ASP
    Public Class admin_setdaiweiname_aspx
        Inherits admin_SetDaiWeiName

        ''' <summary>
        ''' Shared, so the dependency list is built by the first construction only and reused by
        ''' each later instance.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/SetDaiWeiName.aspx"
            If Not initialized Then
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/SetDaiWeiName.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.cs"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.cs"
                dependencies(5) = "~/admin/SetDaiWeiName.aspx.cs"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        Private Function BuildControlASPxTextBox1() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Width = New Unit(266.0, UnitType.Pixel)
            ctrl.ID = "ASPxTextBox1"
            ' MaxLength limits the name typed in the browser to 20 characters, while the server
            ' check only rejects names that are empty after trimming.
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        Private Function BuildControlButton1() As Button
            Dim ctrl As New Button()
            Button1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Button1"
            ctrl.Width = New Unit(73.0, UnitType.Pixel)
            ctrl.Text = "更新"
            ' On a postback this handler runs after Page_Load, which does not refill the text box
            ' because IsPostBack is True.
            AddHandler ctrl.Click, AddressOf Me.Button1_Click
            Return ctrl
        End Function

        ''' <summary>
        ''' Children render in the order they are added: the note and label markup, the text box,
        ''' the middle markup, the button and then the closing tags.
        ''' </summary>
        Private Function BuildControlPanelContent() As DevExpress.Web.ASPxRoundPanel.PanelContent
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.PanelContent()
            ctrl.ApplyStyleSheetSkin(Me)
            Dim parser As IParserAccessor = ctrl
            ' The link is relative, so it resolves against the page's folder to RegisterPage.aspx
            ' one level up.
            parser.AddParsedSubObject(New LiteralControl("<TABLE style=""HEIGHT: 112px"" width=""100%""><TBODY><TR><TD></TD><TD colSpan=2 valign=""middle"">" & vbCrLf & "    <img src=""../img/info.png"" />&nbsp; 说明：只有在<a href=""../RegisterPage.aspx"">注册</a>后，才会应用的网站的标题页上。</TD></TR><TR><TD>单位名称：</TD><TD colSpan=2>"))
            Dim textBox As DevExpress.Web.ASPxEditors.ASPxTextBox = BuildControlASPxTextBox1()
            parser.AddParsedSubObject(textBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD></TR><TR><TD></TD><TD style=""WIDTH: 213px""></TD><TD>"))
            Dim button As Button = BuildControlButton1()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</TD></TR></TBODY></TABLE>"))
            Return ctrl
        End Function

        ''' <summary>
        ''' The round panel renders its content from PanelCollection, so the table appears only once
        ''' this PanelContent has been added.
        ''' </summary>
        Private Sub BuildControlPanelCollection(ByVal panels As DevExpress.Web.ASPxRoundPanel.PanelCollection)
            Dim content As DevExpress.Web.ASPxRoundPanel.PanelContent = BuildControlPanelContent()
            panels.Add(content)
        End Sub

        Private Function BuildControlASPxRoundPanel1() As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
            Dim ctrl As New DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel()
            ASPxRoundPanel1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxRoundPanel1"
            ctrl.HeaderText = "更新单位名称"
            ctrl.Height = New Unit(140.0, UnitType.Pixel)
            ctrl.Width = New Unit(442.0, UnitType.Pixel)
            BuildControlPanelCollection(ctrl.PanelCollection)
            Return ctrl
        End Function

        Private Sub BuildControlContent1(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    "))
            Dim roundPanel As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = BuildControlASPxRoundPanel1()
            parser.AddParsedSubObject(roundPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal page As admin_setdaiweiname_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "更新单位名称"
            page.Theme = "Glass"
            Me.InitializeCulture()
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' All static markup sits inline in the literals, so no string resource pointer is set
        ''' before BuildControlTree runs.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' This fixed value is the page type's hash for view state checks and must stay stable
        ''' between rendering and postback.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1800386758
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
