Imports Business
Imports ShiTiBLL.Business

Partial Public Class user_LookShiTiFolder
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On the first request, selects the same tab (index 2) of the master page's ASPxPageControl1
    ''' that LookShiTi selects.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If Page.IsPostBack = False Then

            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = CType(Master.FindControl("ASPxPageControl1"), DevExpress.Web.ASPxTabControl.ASPxPageControl)
            pageControl.ActiveTabIndex = 2

        End If

    End Sub

End Class

Namespace Global.ASP
    ''' <summary>
    ''' Page type for ~/user/LookShiTiFolder.aspx. It places the folder user control in the master
    ''' page's ContentPlaceHolder1. Unlike GetDoc and GetUserInfo, it has no output cache.
    ''' </summary>
    Public Class user_lookshitifolder_aspx
        Inherits user_LookShiTiFolder

        Private Shared pageInitialized As Boolean
        Private Shared pageStringResource As Object
        Private Shared pageFileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/user/LookShiTiFolder.aspx"
            If Not pageInitialized Then
                pageStringResource = Me.ReadStringResource()
                ' In VB, New String(15) declares an upper bound of 15, which gives the 16 slots
                ' filled below. Editing any of these page, master or control files invalidates the
                ' page.
                Dim dependencies As String() = New String(15) {}
                dependencies(0) = "~/Control/ShowUserInfo.ascx.vb"
                dependencies(1) = "~/Control/LookShiTiFolder.ascx.vb"
                dependencies(2) = "~/user/LookShiTiFolder.aspx.vb"
                dependencies(3) = "~/Control/CreateShiJuanWindow.ascx.vb"
                dependencies(4) = "~/Control/CreateShiJuanWindow.ascx"
                dependencies(5) = "~/Control/UserStatus.ascx.vb"
                dependencies(6) = "~/user/LookShiTiFolder.aspx"
                dependencies(7) = "~/Control/UserStatus.ascx"
                dependencies(8) = "~/Control/ShowSendMsg.ascx"
                dependencies(9) = "~/Control/LookShiTiFolder.ascx"
                dependencies(10) = "~/MasterPage.master"
                dependencies(11) = "~/Control/WordContent.ascx.vb"
                dependencies(12) = "~/Control/ShowUserInfo.ascx"
                dependencies(13) = "~/MasterPage.master.vb"
                dependencies(14) = "~/Control/WordContent.ascx"
                dependencies(15) = "~/Control/ShowSendMsg.ascx.vb"
                pageFileDependencies = GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
        End Sub

        ''' <summary>
        ''' Creates the folder user control and stores it in LookShiTiFolder1. It is bound to this
        ''' page with InitializeAsUserControl before its ID is assigned.
        ''' </summary>
        Private Function BuildControlLookShiTiFolder1() As control_lookshitifolder_ascx
            Dim folderControl As New control_lookshitifolder_ascx()
            LookShiTiFolder1 = folderControl
            folderControl.InitializeAsUserControl(Me.Page)
            folderControl.ID = "LookShiTiFolder1"
            Return folderControl
        End Function

        ''' <summary>
        ''' Builds the placeholder content: a line break, the folder control, and another line
        ''' break.
        ''' </summary>
        Private Sub BuildControlContent1(ByVal container As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim folderControl As control_lookshitifolder_ascx = BuildControlLookShiTiFolder1()
            parser.AddParsedSubObject(folderControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal pageControl As user_lookshitifolder_aspx)
            ' The master page file and the theme are set during FrameworkInitialize. This is early
            ' enough, because both are only honoured if set no later than PreInit.
            pageControl.MasterPageFile = "~/MasterPage.master"
            pageControl.Title = "试题收藏夹"
            pageControl.Theme = "Glass"
            InitializeCulture()
            ' The content is added as a template keyed by placeholder name. BuildControlContent1
            ' only runs when the master instantiates ContentPlaceHolder1.
            AddContentTemplate("ContentPlaceHolder1", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As System.Web.UI.IParserAccessor = pageControl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(pageStringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(pageFileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -1749149371
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
