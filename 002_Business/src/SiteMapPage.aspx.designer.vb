Option Strict On
Option Explicit On


Partial Class SiteMapPage

    '''<summary>
    '''ASPxSiteMapDataSource1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ASPxSiteMapDataSource1 As Global.DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapDataSource

    '''<summary>
    '''ASPxSiteMapControl1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ASPxSiteMapControl1 As Global.DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl
End Class
