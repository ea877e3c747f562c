Imports System.Web.SessionState

Partial Public Class SiteMapPage
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The tab is set on the first load only. Postbacks keep whatever tab the control restores.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs)
        If Not Page.IsPostBack Then
            ' If the master lacks ASPxPageControl1, this is Nothing and the next line throws.
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = CType(Me.Master.FindControl("ASPxPageControl1"), DevExpress.Web.ASPxTabControl.ASPxPageControl)
            ' Zero-based, so 4 selects the fifth tab.
            pageControl.ActiveTabIndex = 4
        End If
    End Sub

#Region "属性访问"
    'Provides strongly typed access to the Profile object of the current context.
    Protected Shadows ReadOnly Property [Profile]() As System.Web.Profile.DefaultProfile
        Get
            ' Throws InvalidCastException if the profile is not a DefaultProfile.
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    'Provides strongly typed access to the Application object created by the ASP.global_asax class.
    Protected Shadows ReadOnly Property [ApplicationInstance]() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
#End Region
End Class
