Imports Business
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxNavBar

Namespace Global.ASP
''' <summary>
''' Builds the page's control tree inside the master page's "ContentPlaceHolder1" region. A script
''' manager comes first, then an update panel. The panel's template lays out a two-column table: the
''' left cell holds the navigation bar and a progress indicator, and the right cell holds a panel
''' that hosts the LookShiTiAll user control.
''' </summary>
Public Class user_lookshiti_aspx
    Inherits user_LookShiTi
    Implements System.Web.IHttpHandler

    ''' <summary>
    ''' Shared across all instances, so only the first constructed page reads the string resource
    ''' and builds the dependency list; every later instance reuses those shared fields.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' The virtual path is set on every instance, while the one-time loading runs only while the
    ''' shared flag is still False.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/user/LookShiTi.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Declared with upper bound 15, which gives sixteen slots: markup and code for the
            ' page, the master page and six user controls.
            Dim dependencies(15) As String
            dependencies(0) = "~/Control/ShowUserInfo.ascx.cs"
            dependencies(1) = "~/Control/WordContent.ascx.cs"
            dependencies(2) = "~/Control/UserStatus.ascx"
            dependencies(3) = "~/Control/ShowUserInfo.ascx"
            dependencies(4) = "~/Control/CreateShiJuanWindow.ascx.cs"
            dependencies(5) = "~/Control/CreateShiJuanWindow.ascx"
            dependencies(6) = "~/user/LookShiTi.aspx.cs"
            dependencies(7) = "~/Control/UserStatus.ascx.cs"
            dependencies(8) = "~/MasterPage.master.cs"
            dependencies(9) = "~/user/LookShiTi.aspx"
            dependencies(10) = "~/Control/ShowSendMsg.ascx"
            dependencies(11) = "~/MasterPage.master"
            dependencies(12) = "~/Control/LookShiTiAll.ascx"
            dependencies(13) = "~/Control/LookShiTiAll.ascx.cs"
            dependencies(14) = "~/Control/WordContent.ascx"
            dependencies(15) = "~/Control/ShowSendMsg.ascx.cs"
            ' Stored wrapped here and attached to each instance in FrameworkInitialize, so a
            ' change to any listed file invalidates the page.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim manager As New ScriptManager()
        ' The inherited field is assigned before configuration, so code in the base class reaches
        ' this same instance once it is in the tree.
        ScriptManager1 = manager
        manager.TemplateControl = Me
        manager.ID = "ScriptManager1"
        Return manager
    End Function

    Private Function __BuildControl__control6() As NavBarItem
        Dim item As New NavBarItem()
        item.Text = "全部试题"
        Return item
    End Function

    Private Function __BuildControl__control7() As NavBarItem
        Dim item As New NavBarItem()
        item.Text = "我的试题"
        Return item
    End Function

    ''' <summary>
    ''' Items are added in call order, which fixes their display order within the group.
    ''' </summary>
    Private Sub __BuildControl__control5(ByVal __ctrl As NavBarItemCollection)
        Dim allItem As NavBarItem = __BuildControl__control6()
        __ctrl.Add(allItem)
        Dim mineItem As NavBarItem = __BuildControl__control7()
        __ctrl.Add(mineItem)
    End Sub

    Private Function __BuildControl__control4() As NavBarGroup
        Dim group As New NavBarGroup()
        group.Text = "分类查看"
        __BuildControl__control5(group.Items)
        Return group
    End Function

    Private Sub __BuildControl__control3(ByVal __ctrl As NavBarGroupCollection)
        Dim group As NavBarGroup = __BuildControl__control4()
        __ctrl.Add(group)
    End Sub

    ''' <summary>
    ''' With AutoPostBack on and ItemClick wired to the base class handler, clicking an item posts
    ''' back and runs that handler. Because the bar sits inside the update panel's content, the
    ''' postback can be served as a partial update.
    ''' </summary>
    Private Function __BuildControlASPxNavBar1() As ASPxNavBar
        Dim navBar As New ASPxNavBar()
        ASPxNavBar1 = navBar
        navBar.TemplateControl = Me
        ' Applies the skin from the page theme, which the tree build sets to "Glass".
        navBar.ApplyStyleSheetSkin(Me)
        navBar.ID = "ASPxNavBar1"
        navBar.Width = New Unit(100.0R, UnitType.Pixel)
        navBar.AutoPostBack = True
        __BuildControl__control3(navBar.Groups)
        AddHandler navBar.ItemClick, AddressOf Me.ASPxNavBar1_ItemClick
        Return navBar
    End Function

    ''' <summary>
    ''' The progress template is only an image and a text literal, which the update progress control
    ''' shows while an asynchronous postback is pending.
    ''' </summary>
    Private Sub __BuildControl__control8(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<IMG src=""../img/progress1.gif"" />正在刷新..." & vbCrLf))
    End Sub

    Private Function __BuildControlUpdateProgress1() As UpdateProgress
        Dim progress As New UpdateProgress()
        UpdateProgress1 = progress
        progress.TemplateControl = Me
        progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
        progress.ID = "UpdateProgress1"
        If Me.TestDeviceFilter("__designer") Then
            CType(progress, IAttributeAccessor).SetAttribute("wfdid", "w37")
        End If
        Return progress
    End Function

    Private Function __BuildControlLookShiTiAll1() As control_lookshitiall_ascx
        Dim lookAll As New control_lookshitiall_ascx()
        LookShiTiAll1 = lookAll
        ' Attaches the user control to this page so its lifecycle runs along with the page's own.
        lookAll.InitializeAsUserControl(Me.Page)
        lookAll.ID = "LookShiTiAll1"
        Return lookAll
    End Function

    ''' <summary>
    ''' The panel is sized to fill the right-hand cell, and the user control is placed between two
    ''' whitespace literals.
    ''' </summary>
    Private Function __BuildControlPanel_Controls() As Panel
        Dim panel As New Panel()
        Panel_Controls = panel
        panel.TemplateControl = Me
        panel.ApplyStyleSheetSkin(Me)
        panel.ID = "Panel_Controls"
        panel.Width = New Unit(100.0R, UnitType.Percentage)
        panel.Height = New Unit(100.0R, UnitType.Percentage)
        Dim parser As IParserAccessor = panel
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim lookAll As control_lookshitiall_ascx = __BuildControlLookShiTiAll1()
        parser.AddParsedSubObject(lookAll)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return panel
    End Function

    ''' <summary>
    ''' Content for the update panel, added in render order: table start, nav bar, spacer, progress
    ''' indicator, cell break, content panel, table end.
    ''' </summary>
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<TABLE height=600 width=""100%""><TBODY><TR><TD style=""HEIGHT: 297px"" vAlign=top align=left width=""20%"">"))
        Dim navBar As ASPxNavBar = __BuildControlASPxNavBar1()
        parser.AddParsedSubObject(navBar)
        parser.AddParsedSubObject(New LiteralControl(" "))
        Dim progress As UpdateProgress = __BuildControlUpdateProgress1()
        parser.AddParsedSubObject(progress)
        parser.AddParsedSubObject(New LiteralControl("</TD><TD style=""HEIGHT: auto"" vAlign=top align=left width=""80%"">"))
        Dim panel As Panel = __BuildControlPanel_Controls()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New LiteralControl(" </TD></TR></TBODY></TABLE>" & vbCrLf))
    End Sub

    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim updatePanel As New UpdatePanel()
        UpdatePanel1 = updatePanel
        updatePanel.TemplateControl = Me
        ' The content is supplied as a template, so __BuildControl__control2 runs only when the
        ' update panel instantiates its template.
        updatePanel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
        updatePanel.ID = "UpdatePanel1"
        Return updatePanel
    End Function

    ''' <summary>
    ''' The ScriptManager is added ahead of the UpdatePanel because an UpdatePanel needs a
    ''' ScriptManager on the page.
    ''' </summary>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim manager As ScriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(manager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim updatePanel As UpdatePanel = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<br />" & vbCrLf))
    End Sub

    ''' <summary>
    ''' MasterPageFile and Theme are assigned during FrameworkInitialize because they must be set
    ''' before PreInit ends. The content template key must match a placeholder ID in the master
    ''' page.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As user_lookshiti_aspx)
        __ctrl.MasterPageFile = "~/MasterPage.master"
        __ctrl.Title = "试题检索"
        __ctrl.Theme = "Glass"
        Me.InitializeCulture()
        Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' The string resource pointer is set before the tree is built, and dependencies are added
    ''' afterwards. ValidateInput flags the request so later reads of form, query string or cookie
    ''' values are checked.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed value instead of computing one at runtime.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -512996295
    End Function

    ''' <summary>
    ''' Adds no behaviour of its own and defers entirely to the base page pipeline.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
