' Builds the site map page: a site-map data source and a DevExpress site map control bound to it
' by ID, placed in the master page's ContentPlaceHolder1. The control gets two default columns and
' left-aligned default level items. The first constructor run fills shared fields with the string
' resource, the file dependencies and the output-cache settings. FrameworkInitialize then applies
' all three on each request, after the tree is built.
Imports Business
Namespace Global.ASP
    Public Class sitemappage_aspx
        Inherits SiteMapPage
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Guards the one-time load of the string resource and the dependency list, while the
        ''' output-cache settings have their own Nothing check below.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object
        ''' <summary>
        ''' Built once and shared, then passed to InitOutputCache on every request.
        ''' </summary>
        Private Shared __outputCacheSettings As System.Web.UI.OutputCacheParameters

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/SiteMapPage.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/SiteMapPage.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.cs"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.cs"
                dependencies(5) = "~/SiteMapPage.aspx.cs"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' A rendered copy is served for up to 1000 seconds before the
            ' page runs again.
            If __outputCacheSettings Is Nothing Then
                ' Each distinct value the application returns for the custom string "UserName"
                ' gets its own cached copy, and with VaryByParam left as Nothing, query and form
                ' values do not split the cache.
                Dim cacheSettings As New System.Web.UI.OutputCacheParameters()
                cacheSettings.Duration = 1000
                cacheSettings.VaryByCustom = "UserName"
                cacheSettings.VaryByParam = Nothing
                __outputCacheSettings = cacheSettings
            End If
        End Sub

        ''' <summary>
        ''' The ID set here is the name that the site map control's DataSourceID refers to, so
        ''' renaming one without the other leaves the control unbound.
        ''' </summary>
        Private Function __BuildControlASPxSiteMapDataSource1() As DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapDataSource
            Dim dataSource As New DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapDataSource()
            ASPxSiteMapDataSource1 = dataSource
            dataSource.TemplateControl = Me
            dataSource.ID = "ASPxSiteMapDataSource1"
            dataSource.SiteMapFileName = ""
            Return dataSource
        End Function

        Private Function __BuildControl__control3() As DevExpress.Web.ASPxSiteMapControl.Column
            Dim column As New DevExpress.Web.ASPxSiteMapControl.Column()
            Return column
        End Function

        Private Function __BuildControl__control4() As DevExpress.Web.ASPxSiteMapControl.Column
            Dim column As New DevExpress.Web.ASPxSiteMapControl.Column()
            Return column
        End Function

        ''' <summary>
        ''' Two columns, each built with default settings, are added in order to the control's
        ''' column collection.
        ''' </summary>
        Private Sub __BuildControl__control2(ByVal columns As DevExpress.Web.ASPxSiteMapControl.ColumnCollection)
            Dim firstColumn As DevExpress.Web.ASPxSiteMapControl.Column = __BuildControl__control3()
            columns.Add(firstColumn)
            Dim secondColumn As DevExpress.Web.ASPxSiteMapControl.Column = __BuildControl__control4()
            columns.Add(secondColumn)
        End Sub

        ''' <summary>
        ''' Applies left alignment to every level that has no more specific level settings.
        ''' </summary>
        Private Sub __BuildControl__control5(ByVal levelProperties As DevExpress.Web.ASPxSiteMapControl.DefaultLevelProperties)
            levelProperties.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        End Sub

        ''' <summary>
        ''' The control takes 80 percent of its container's width, binds by ID to the data source
        ''' built above, repeats horizontally, and then receives its columns and default level
        ''' settings.
        ''' </summary>
        Private Function __BuildControlASPxSiteMapControl1() As DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl
            Dim siteMap As New DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl()
            ASPxSiteMapControl1 = siteMap
            siteMap.TemplateControl = Me
            siteMap.ApplyStyleSheetSkin(Me)
            siteMap.ID = "ASPxSiteMapControl1"
            siteMap.Width = New System.Web.UI.WebControls.Unit(80.0, System.Web.UI.WebControls.UnitType.Percentage)
            siteMap.DataSourceID = "ASPxSiteMapDataSource1"
            siteMap.FlowLayoutLevel = 5
            siteMap.RepeatDirection = System.Web.UI.WebControls.RepeatDirection.Horizontal
            __BuildControl__control2(siteMap.Columns)
            __BuildControl__control5(siteMap.DefaultLevelProperties)
            Return siteMap
        End Function

        ''' <summary>
        ''' The data source is added to the same container before the site map control, so both
        ''' share a naming container when DataSourceID is resolved.
        ''' </summary>
        Private Sub __BuildControlContent1(ByVal container As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim dataSource As DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapDataSource = __BuildControlASPxSiteMapDataSource1()
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    &nbsp; &nbsp;&nbsp;"))
            Dim siteMap As DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl = __BuildControlASPxSiteMapControl1()
            parser.AddParsedSubObject(siteMap)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' MasterPageFile and Theme are assigned during framework initialization because they
        ''' cannot change after PreInit, and the content template runs later, when the master page
        ''' fills ContentPlaceHolder1.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal page As sitemappage_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "站点地图"
            page.Theme = "Glass"
            InitializeCulture()
            AddContentTemplate("ContentPlaceHolder1", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Dim parser As System.Web.UI.IParserAccessor = page
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' InitOutputCache runs after the tree is built and dependencies are added, applying the
        ''' shared cache settings to this request before request validation is turned on.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            InitOutputCache(__outputCacheSettings)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1687885035
        End Function

        ''' <summary>
        ''' Passes the request to Page.ProcessRequest, which runs the page life cycle.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
