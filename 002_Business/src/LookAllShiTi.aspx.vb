' Shows a management view of the LookShiTiAll user control inside the site's master page and, on
' the first request, switches the master's tab control to index 5. The partial class holds the
' request-time logic, and admin_lookallshiti_aspx below derives from it to build the controls.
' FrameworkInitialize calls BuildControlTree, which registers BuildControlContent1 as the content
' template, and that method builds Panel1 and, through it, LookShiTiAll1. The shared dependency
' list is built by the first constructor call and then attached to every instance.
Imports Business
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class admin_LookAllShiTi
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            ' The master must contain a control with ID ASPxPageControl1 of this type, or the
            ' conversion or the next line fails. Setting the index only on the first request
            ' leaves the tab state on postbacks to what the control restores itself.
            Dim pagecontrol As DevExpress.Web.ASPxTabControl.ASPxPageControl = Me.Master.FindControl("ASPxPageControl1")
            pagecontrol.ActiveTabIndex = 5
        End If
    End Sub

    Protected Shadows ReadOnly Property Profile() As DefaultProfile
        Get
            ' CType throws InvalidCastException if the request's profile object is not a
            ' DefaultProfile.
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
    Public Class admin_lookallshiti_aspx
        Inherits admin_LookAllShiTi

        ''' <summary>
        ''' Shared, so the dependency array is built only on the first construction in the
        ''' application domain and reused by later instances.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared fileDependencies As Object

        Public Sub New()
            ' Set on every instance, before the shared check, because each page object needs its
            ' own virtual path.
            Me.AppRelativeVirtualPath = "~/admin/LookAllShiTi.aspx"
            If Not initialized Then
                ' The paths cover the page, the master and each user control it loads, with their code files. A change to any of them makes
                ' ASP.NET rebuild the page.
                Dim dependencies(15) As String
                dependencies(0) = "~/Control/ShowUserInfo.ascx.cs"
                dependencies(1) = "~/Control/WordContent.ascx.cs"
                dependencies(2) = "~/admin/LookAllShiTi.aspx.cs"
                dependencies(3) = "~/admin/LookAllShiTi.aspx"
                dependencies(4) = "~/Control/LookShiTiAll.ascx.cs"
                dependencies(5) = "~/Control/CreateShiJuanWindow.ascx.cs"
                dependencies(6) = "~/Control/CreateShiJuanWindow.ascx"
                dependencies(7) = "~/Control/LookShiTiAll.ascx"
                dependencies(8) = "~/Control/UserStatus.ascx.cs"
                dependencies(9) = "~/MasterPage.master.cs"
                dependencies(10) = "~/Control/UserStatus.ascx"
                dependencies(11) = "~/Control/ShowSendMsg.ascx"
                dependencies(12) = "~/MasterPage.master"
                dependencies(13) = "~/Control/ShowUserInfo.ascx"
                dependencies(14) = "~/Control/WordContent.ascx"
                dependencies(15) = "~/Control/ShowSendMsg.ascx.cs"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Stores the new control in the LookShiTiAll1 field so the page code can reach it, and
        ''' binds it to this page through InitializeAsUserControl before its ID and bIsManageMode
        ''' are set.
        ''' </summary>
        Private Function BuildControlLookShiTiAll1() As control_lookshitiall_ascx
            Dim ctrl As New control_lookshitiall_ascx()
            LookShiTiAll1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "LookShiTiAll1"
            ctrl.bIsManageMode = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Children render in the order they are passed to AddParsedSubObject, so the user control
        ''' sits between two whitespace literals inside the full-width panel.
        ''' </summary>
        Private Function BuildControlPanel1() As Panel
            Dim ctrl As New Panel()
            Panel1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel1"
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Left
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim lookAll As control_lookshitiall_ascx = BuildControlLookShiTiAll1()
            parser.AddParsedSubObject(lookAll)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs when the master instantiates the template for its ContentPlaceHolder1, with
        ''' container as the host that receives Panel1.
        ''' </summary>
        Private Sub BuildControlContent1(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim panel As Panel = BuildControlPanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal page As admin_lookallshiti_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "维护试题"
            page.Theme = "Glass"
            Me.InitializeCulture()
            ' Only registers the template here; the content is built later, when the master fills
            ' the placeholder with that ID.
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked for
            ' markup when they are read.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' ASP.NET uses this fixed value as the page type's hash in view state checks, so it must
        ''' stay the same between rendering the page and its postback.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 2108149143
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
