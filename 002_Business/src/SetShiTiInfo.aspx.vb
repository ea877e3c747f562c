Imports Business
Imports System.Web.Profile
Imports System.Web.UI

Partial Class admin_SetShiTiInfo
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Selects the administration tab (index 5) on first load only. Question settings are edited
    ''' inside the SetUserInfo1 user control.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            ' FindControl searches only the master page's own naming container. The result is
            ' narrowed to ASPxPageControl by implicit conversion, so a control of another type
            ' with this ID raises InvalidCastException.
            Dim pagecontrol As DevExpress.Web.ASPxTabControl.ASPxPageControl = Me.Master.FindControl("ASPxPageControl1")
            pagecontrol.ActiveTabIndex = 5
        End If
    End Sub

    ''' <summary>
    ''' Shadows hides the inherited Page.Profile with a version typed as DefaultProfile, so callers
    ''' get typed members without casting. The CType fails if the context profile is of another
    ''' type.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the inherited property so it returns the application instance typed as
    ''' global_asax. The cast fails if the running application object is of another type.
    ''' </summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
End Class

Namespace Global.ASP
    Public Class admin_setshitiinfo_aspx
        Inherits admin_SetShiTiInfo

        ''' <summary>
        ''' The shared fields are filled by the first instance whose constructor runs. Every later
        ''' instance reuses them.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/SetShiTiInfo.aspx"
            If Not initialized Then
                ' Read once and kept in a shared field, and FrameworkInitialize points every
                ' instance at it.
                stringResource = Me.ReadStringResource()
                ' Dim dependencies(7) gives eight slots, indices 0 to 7, one for each path below.
                Dim dependencies(7) As String
                dependencies(0) = "~/admin/SetShiTiInfo.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.cs"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.cs"
                dependencies(5) = "~/admin/SetShiTiInfo.aspx.cs"
                dependencies(6) = "~/Control/SetShiTiInfo.ascx"
                dependencies(7) = "~/Control/SetShiTiInfo.ascx.cs"
                ' Wrapping happens once here, and FrameworkInitialize attaches the wrapped set to
                ' each instance.
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        Private Function BuildControlSetUserInfo1() As control_setshitiinfo_ascx
            Dim ctrl As New control_setshitiinfo_ascx()
            ' The page field is assigned before InitializeAsUserControl, so the field already
            ' refers to the control while it initializes.
            SetUserInfo1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ' The ID stays "SetUserInfo1" to match the designer field, because view state and
            ' postback data are matched by this ID.
            ctrl.ID = "SetUserInfo1"
            Return ctrl
        End Function

        Private Sub BuildControlContent1(ByVal container As Control)
            Dim parser As IParserAccessor = container
            ' The three line breaks are added before the control, so they render above it in the
            ' same order as in the markup.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf))
            Dim setInfo As control_setshitiinfo_ascx = BuildControlSetUserInfo1()
            parser.AddParsedSubObject(setInfo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal page As admin_setshitiinfo_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "维护试题信息"
            page.Theme = "Glass"
            ' Culture is set up before the content template is registered.
            Me.InitializeCulture()
            ' The delegate is not run here. It runs when the master page instantiates
            ' ContentPlaceHolder1, and BuildControlContent1 then receives that placeholder as its
            ' container.
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Points this instance at the shared string resource read in the constructor.
            Me.SetStringResourcePointer(stringResource, 0)
            ' The control tree is built after the base initialization and the string resource
            ' setup, and before file dependencies are attached.
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Request validation: reading a posted value that looks like markup raises
            ' HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant, so every instance of this page type reports the same hash.
            Return 1328225292
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
