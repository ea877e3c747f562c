' Builds the control tree for the site's index page and sets how it is cached. The constructor
' fills the shared fields once per application domain: the string resource, the list of file
' dependencies and the output-cache settings. FrameworkInitialize then hands these to the page on
' each request and calls __BuildControlTree. That method sets the master page, title and theme,
' and registers __BuildControlContent1 as the content for ContentPlaceHolder1. When that template
' runs, each __BuildControl function creates one control, stores it in the matching inherited
' field, applies its settings and returns it. The caller then adds it as a parsed child between
' literal markup.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts

Namespace Global.ASP
    Public Class index_aspx
        Inherits Business.index

        ''' <summary>
        ''' Shared across all instances. It becomes True after the first constructor run, so the
        ''' resource and dependency setup below runs once and later instances reuse the same
        ''' objects.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object
        ''' <summary>
        ''' Checked separately from __initialized. The cache settings are built whenever this field
        ''' is still Nothing, and are then reused by every later instance.
        ''' </summary>
        Private Shared __outputCacheSettings As OutputCacheParameters

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/index.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 13 gives 14 slots, indices 0 through 13, one for each path
                ' assigned below.
                Dim dependencies(13) As String
                dependencies(0) = "~/Control/SiteLinks.ascx.cs"
                dependencies(1) = "~/index.aspx.cs"
                dependencies(2) = "~/Control/SiteLinks.ascx"
                dependencies(3) = "~/index.aspx"
                dependencies(4) = "~/Control/SiteUserFiles.ascx"
                dependencies(5) = "~/Control/UserStatus.ascx"
                dependencies(6) = "~/Control/UserStatus.ascx.cs"
                dependencies(7) = "~/MasterPage.master"
                dependencies(8) = "~/Control/SiteStarsUser.ascx"
                dependencies(9) = "~/Control/SiteNews.ascx.cs"
                dependencies(10) = "~/Control/SiteNews.ascx"
                dependencies(11) = "~/Control/SiteUserFiles.ascx.cs"
                dependencies(12) = "~/MasterPage.master.cs"
                dependencies(13) = "~/Control/SiteStarsUser.ascx.cs"
                ' Kept in wrapped form so that FrameworkInitialize can attach the same dependency
                ' set to every request without rebuilding it.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            If __outputCacheSettings Is Nothing Then
                Dim cacheSettings As New OutputCacheParameters()
                ' Output is cached for 60 seconds. With VaryByCustom set to "UserName", ASP.NET
                ' asks the application's GetVaryByCustomString for the cache key, so separate
                ' copies can be kept per returned value. Query parameters do not vary the cache.
                cacheSettings.Duration = 60
                cacheSettings.VaryByCustom = "UserName"
                cacheSettings.VaryByParam = Nothing
                __outputCacheSettings = cacheSettings
            End If
        End Sub

        Private Sub __BuildControl__control2(ByVal __ctrl As WebPartPersonalization)
            ' With Shared as the initial scope, personalization changes made on this page start
            ' out in shared scope, which applies to all users rather than only the current one.
            __ctrl.InitialScope = PersonalizationScope.Shared
        End Sub

        Private Function __BuildControlWebPartManager1() As WebPartManager
            Dim manager As New WebPartManager()
            ' The field is assigned before configuration so that code in Business.index refers to
            ' this exact instance.
            WebPartManager1 = manager
            manager.TemplateControl = Me
            manager.ID = "WebPartManager1"
            __BuildControl__control2(manager.Personalization)
            Return manager
        End Function

        Private Function __BuildControlPageCatalogPart1() As PageCatalogPart
            Dim catalogPart As New PageCatalogPart()
            PageCatalogPart1 = catalogPart
            catalogPart.TemplateControl = Me
            ' Applies the matching skin from the page's style sheet theme before the ID and other
            ' properties are set.
            catalogPart.ApplyStyleSheetSkin(Me)
            catalogPart.ID = "PageCatalogPart1"
            Return catalogPart
        End Function

        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim catalogPart As PageCatalogPart = __BuildControlPageCatalogPart1()
            parser.AddParsedSubObject(catalogPart)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        End Sub

        Private Function __BuildControlCatalogZone1() As CatalogZone
            Dim zone As New CatalogZone()
            CatalogZone1 = zone
            zone.ApplyStyleSheetSkin(Me)
            ' The template is instantiated by the zone, and only then is __BuildControl__control3
            ' called. So PageCatalogPart1 is created and added only when the zone builds its
            ' contents.
            zone.ZoneTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            zone.Width = New Unit(500.0R, UnitType.Pixel)
            zone.ID = "CatalogZone1"
            Return zone
        End Function

        Private Function __BuildControlButton_Browser() As Button
            Dim button As New Button()
            Button_Browser = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button_Browser"
            button.Text = "浏览模式"
            ' Clicks are handled by Button_Browser_Click from the base class. Button_Design does
            ' the same with Button_Design_Click.
            AddHandler button.Click, AddressOf Button_Browser_Click
            Return button
        End Function

        Private Function __BuildControlButton_Design() As Button
            Dim button As New Button()
            Button_Design = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button_Design"
            button.Text = "设计模式"
            AddHandler button.Click, AddressOf Button_Design_Click
            Return button
        End Function

        Private Function __BuildControlPanel_Manager() As Panel
            Dim panel As New Panel()
            Panel_Manager = panel
            panel.TemplateControl = Me
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "Panel_Manager"
            panel.Height = New Unit(100.0R, UnitType.Percentage)
            panel.Width = New Unit(100.0R, UnitType.Percentage)
            panel.HorizontalAlign = HorizontalAlign.Left
            Dim parser As IParserAccessor = panel
            ' The literal opens a div and a three-column table. The catalog zone sits in a third
            ' cell that spans three rows, and the two mode buttons fill the first two cells of the
            ' middle row.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""important"" style=""text-align:left"">" & vbCrLf & "        <TABLE width=""100%""><TBODY><TR><TD style=""WIDTH: 120px""></TD><TD style=""WIDTH: 137px""></TD><TD rowSpan=3>"))
            Dim catalogZone As CatalogZone = __BuildControlCatalogZone1()
            parser.AddParsedSubObject(catalogZone)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "         </TD></TR><TR><TD style=""WIDTH: 120px"">"))
            Dim browserButton As Button = __BuildControlButton_Browser()
            parser.AddParsedSubObject(browserButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         </TD><TD style=""WIDTH: 137px"">"))
            Dim designButton As Button = __BuildControlButton_Design()
            parser.AddParsedSubObject(designButton)
            ' Closes the table and div that were opened above. The nested opening and closing
            ' literals must stay paired, or the rendered HTML is broken.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         </TD></TR><TR><TD style=""WIDTH: 120px""></TD><TD style=""WIDTH: 137px""></TD></TR></TBODY>" & vbCrLf & "         </TABLE>" & vbCrLf & vbCrLf & "    </div> " & vbCrLf & " "))
            Return panel
        End Function

        Private Function __BuildControlSiteNews1() As control_sitenews_ascx
            Dim newsControl As New control_sitenews_ascx()
            SiteNews1 = newsControl
            ' The user control is initialized against this page, so it joins the page's life
            ' cycle. The other user controls below are set up the same way.
            newsControl.InitializeAsUserControl(Me.Page)
            newsControl.ID = "SiteNews1"
            Return newsControl
        End Function

        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim newsControl As control_sitenews_ascx = __BuildControlSiteNews1()
            parser.AddParsedSubObject(newsControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Private Function __BuildControlWebPartZone1() As WebPartZone
            Dim zone As New WebPartZone()
            WebPartZone1 = zone
            zone.TemplateControl = Me
            zone.ApplyStyleSheetSkin(Me)
            ' The left zone's template holds only SiteNews1, which is wrapped in line breaks.
            zone.ZoneTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
            zone.ID = "WebPartZone1"
            zone.Width = New Unit(100.0R, UnitType.Percentage)
            zone.HeaderText = "左侧栏"
            zone.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
            zone.BorderStyle = BorderStyle.Dotted
            Return zone
        End Function

        ''' <summary>
        ''' Sets the outer border of the calendar. __BuildControl__control8 gives the header border
        ''' the same RGB color, 222, 231, 236.
        ''' </summary>
        Private Sub __BuildControl__control6(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
            __ctrl.BorderColor = System.Drawing.Color.FromArgb(222, 231, 236)
        End Sub

        Private Sub __BuildControl__control8(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
            __ctrl.BorderColor = System.Drawing.Color.FromArgb(222, 231, 236)
        End Sub

        ''' <summary>
        ''' Makes the calendar header background transparent and then applies the header border
        ''' color.
        ''' </summary>
        Private Sub __BuildControl__control7(ByVal __ctrl As DevExpress.Web.ASPxEditors.CalendarHeaderFooterStyle)
            __ctrl.BackColor = System.Drawing.Color.Transparent
            __BuildControl__control8(__ctrl.Border)
        End Sub

        Private Function __BuildControlASPxCalendar1() As DevExpress.Web.ASPxEditors.ASPxCalendar
            Dim calendar As New DevExpress.Web.ASPxEditors.ASPxCalendar()
            ASPxCalendar1 = calendar
            calendar.TemplateControl = Me
            calendar.ApplyStyleSheetSkin(Me)
            calendar.ShowTodayButton = False
            calendar.Width = New Unit(100.0R, UnitType.Percentage)
            calendar.ShowClearButton = False
            calendar.ID = "ASPxCalendar1"
            calendar.DayNameFormat = DayNameFormat.Full
            ' Theming is off for this control, so the page theme's skin is not applied to the
            ' calendar. The border and header settings here are kept.
            calendar.EnableTheming = False
            __BuildControl__control6(calendar.Border)
            __BuildControl__control7(calendar.HeaderStyle)
            Return calendar
        End Function

        Private Function __BuildControlStarsUser1() As control_sitestarsuser_ascx
            Dim starsControl As New control_sitestarsuser_ascx()
            StarsUser1 = starsControl
            starsControl.InitializeAsUserControl(Me.Page)
            starsControl.ID = "StarsUser1"
            Return starsControl
        End Function

        Private Function __BuildControlUserFiles1() As control_siteuserfiles_ascx
            Dim filesControl As New control_siteuserfiles_ascx()
            UserFiles1 = filesControl
            filesControl.InitializeAsUserControl(Me.Page)
            filesControl.ID = "UserFiles1"
            Return filesControl
        End Function

        Private Function __BuildControlSiteLink1() As control_sitelinks_ascx
            Dim linksControl As New control_sitelinks_ascx()
            SiteLink1 = linksControl
            linksControl.InitializeAsUserControl(Me.Page)
            linksControl.ID = "SiteLink1"
            Return linksControl
        End Function

        ''' <summary>
        ''' Sets the right zone's content order from top to bottom: calendar, starred users, user
        ''' files, then site links. Each one is separated by a line break.
        ''' </summary>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim calendar As DevExpress.Web.ASPxEditors.ASPxCalendar = __BuildControlASPxCalendar1()
            parser.AddParsedSubObject(calendar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim starsControl As control_sitestarsuser_ascx = __BuildControlStarsUser1()
            parser.AddParsedSubObject(starsControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim filesControl As control_siteuserfiles_ascx = __BuildControlUserFiles1()
            parser.AddParsedSubObject(filesControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim linksControl As control_sitelinks_ascx = __BuildControlSiteLink1()
            parser.AddParsedSubObject(linksControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Private Function __BuildControlWebPartZone2() As WebPartZone
            Dim zone As New WebPartZone()
            WebPartZone2 = zone
            zone.TemplateControl = Me
            zone.ApplyStyleSheetSkin(Me)
            zone.ZoneTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
            zone.ID = "WebPartZone2"
            zone.Width = New Unit(100.0R, UnitType.Percentage)
            zone.HeaderText = "右侧栏"
            zone.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
            zone.BorderStyle = BorderStyle.Dotted
            Return zone
        End Function

        ''' <summary>
        ''' Builds the page content in order: the WebPartManager, the management panel, then a table
        ''' with the left zone in the first cell and the right zone in the second. The manager is
        ''' added before the zones and the catalog zone it coordinates.
        ''' </summary>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim manager As WebPartManager = __BuildControlWebPartManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & vbCrLf & vbCrLf))
            Dim managerPanel As Panel = __BuildControlPanel_Manager()
            parser.AddParsedSubObject(managerPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<TABLE style=""WIDTH: 100%""><TBODY><TR><TD style=""WIDTH: 75%"" vAlign=top align=""left"">"))
            Dim leftZone As WebPartZone = __BuildControlWebPartZone1()
            parser.AddParsedSubObject(leftZone)
            parser.AddParsedSubObject(New LiteralControl(" </TD><TD style=""WIDTH: 30%; background-image: url(img/dotted.gif); background-repeat: repeat-y;"" vAlign=top>"))
            Dim rightZone As WebPartZone = __BuildControlWebPartZone2()
            parser.AddParsedSubObject(rightZone)
            parser.AddParsedSubObject(New LiteralControl(" </TD></TR></TBODY></TABLE>" & vbCrLf & "    <br />" & vbCrLf))
        End Sub

        Private Sub __BuildControlTree(ByVal __ctrl As index_aspx)
            ' MasterPageFile and Theme are set here, during FrameworkInitialize. This is before
            ' the page's PreInit, the last point at which ASP.NET accepts them.
            __ctrl.MasterPageFile = "~/MasterPage.master"
            __ctrl.Title = "锐智-网络试题及资源库"
            __ctrl.Theme = "Glass"
            InitializeCulture()
            ' The master page runs __BuildControlContent1 when it fills ContentPlaceHolder1, so
            ' the content controls exist only after the master has been applied.
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The string resource pointer must be set before the tree is built, because literal
            ' content can be read from that resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            InitOutputCache(__outputCacheSettings)
            ' Turns on request validation, so the form, query string and cookie values are checked
            ' for potentially dangerous input when they are read.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns the same fixed constant on every call, for ASP.NET to use as this page type's
        ''' hash code.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1642591775
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
