' Serves the Web Parts home page, where only members of the admin role see the panel that switches
' between browse and catalog layouts. On first load, Page_Load selects the master page's first tab
' and forces browse mode for every user, and non-admins also lose Panel_Manager. The two buttons
' toggle each other's Enabled state and the zones' chrome, while ASPxMenu1_ItemClick maps menu
' captions to the four display modes.
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls.WebParts
Imports DevExpress.Web.ASPxMenu

Partial Public Class index
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WebPartManager1 As System.Web.UI.WebControls.WebParts.WebPartManager
    Protected PageCatalogPart1 As System.Web.UI.WebControls.WebParts.PageCatalogPart
    Protected CatalogZone1 As System.Web.UI.WebControls.WebParts.CatalogZone
    Protected Button_Browser As System.Web.UI.WebControls.Button
    Protected Button_Design As System.Web.UI.WebControls.Button
    Protected Panel_Manager As System.Web.UI.WebControls.Panel
    Protected SiteNews1 As ASP.control_sitenews_ascx
    Protected WebPartZone1 As System.Web.UI.WebControls.WebParts.WebPartZone
    Protected ASPxCalendar1 As DevExpress.Web.ASPxEditors.ASPxCalendar
    Protected StarsUser1 As ASP.control_sitestarsuser_ascx
    Protected UserFiles1 As ASP.control_siteuserfiles_ascx
    Protected SiteLink1 As ASP.control_sitelinks_ascx
    Protected WebPartZone2 As System.Web.UI.WebControls.WebParts.WebPartZone

    Protected Sub Page_Load(sender As Object, e As System.EventArgs)

        If Not Page.IsPostBack Then

            ' The master page must contain an ASPxPageControl with the ID ASPxPageControl1,
            ' otherwise pageControl is Nothing when the next line sets its tab.
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = DirectCast(Master.FindControl("ASPxPageControl1"), DevExpress.Web.ASPxTabControl.ASPxPageControl)

            pageControl.ActiveTabIndex = 0

            Dim Myuser As System.Web.Security.MembershipUser = System.Web.Security.Membership.GetUser()

            ' GetUser returns Nothing for an anonymous visitor, and OrElse short-circuits, so
            ' UserName is read only when a user exists.
            If Myuser Is Nothing OrElse Not Roles.IsUserInRole(Myuser.UserName, "admin") Then
                ' Calling the handler directly with Nothing arguments works because it never reads
                ' sender or e.
                Button_Browser_Click(Nothing, Nothing)
                Panel_Manager.Visible = False
                Return
            End If

            Button_Browser_Click(Nothing, Nothing)
        End If
      
    End Sub


    Protected Sub ASPxMenu1_ItemClick(ByVal source As Object, ByVal e As MenuItemEventArgs)
        ' Matching is on the displayed caption, so renaming a menu item breaks its mode change,
        ' and any unmatched caption leaves the current mode as it is.
        Select Case e.Item.Text
            Case "浏览模式"
                WebPartManager1.DisplayMode = WebPartManager.BrowseDisplayMode
            Case "模块模式"
                WebPartManager1.DisplayMode = WebPartManager.CatalogDisplayMode
            Case "设计模式"
                WebPartManager1.DisplayMode = WebPartManager.DesignDisplayMode
            Case "编辑模式"
                WebPartManager1.DisplayMode = WebPartManager.EditDisplayMode
        End Select

    End Sub

    Protected Sub Button_Browser_Click(sender As Object, e As EventArgs)
        WebPartManager1.DisplayMode = WebPartManager.BrowseDisplayMode
        ' Disabling the button of the active mode marks which mode is on and blocks a redundant
        ' postback.
        Button_Browser.Enabled = False
        Button_Design.Enabled = True

        WebPartZone1.PartChromeType = PartChromeType.None
        WebPartZone2.PartChromeType = PartChromeType.None
    End Sub

    Protected Sub Button_Design_Click(sender As Object, e As EventArgs)
        ' The design button switches to catalog mode, where parts can be added from
        ' PageCatalogPart1.
        WebPartManager1.DisplayMode = WebPartManager.CatalogDisplayMode
        Button_Browser.Enabled = True
        Button_Design.Enabled = False
        ' Showing titles and borders makes each part identifiable while arranging; browse mode
        ' hides them again.
        WebPartZone1.PartChromeType = PartChromeType.TitleAndBorder
        WebPartZone2.PartChromeType = PartChromeType.TitleAndBorder
    End Sub

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

End Class
