Imports Business
Imports System.Web.UI

Namespace Global.ASP
    ''' <summary>
    ''' Page class for ~/user/UserInfo.aspx. It inherits user_UserInfo, so the designer fields refer
    ''' to the controls built here.
    ''' </summary>
    Public Class user_userinfo_aspx
        Inherits Business.user_UserInfo

        ''' <summary>
        ''' These three shared fields are set once by the first instance and reused by every later
        ''' one, in the same way as the other page class.
        ''' </summary>
        Private Shared pageInitialized As Boolean
        Private Shared pageStringResource As Object
        Private Shared pageFileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/user/UserInfo.aspx"
            If Not pageInitialized Then
                pageStringResource = Me.ReadStringResource()
                ' An upper bound of 9 gives ten paths. They are the page, the master page and the
                ' UserStatus, LookUserInfo and LookUserInfo_Other controls, each listed with its
                ' .vb code file.
                Dim dependencies(9) As String
                dependencies(0) = "~/Control/UserStatus.ascx.vb"
                dependencies(1) = "~/Control/LookUserInfo.ascx.vb"
                dependencies(2) = "~/Control/LookUserInfo_Other.ascx"
                dependencies(3) = "~/MasterPage.master.vb"
                dependencies(4) = "~/Control/UserStatus.ascx"
                dependencies(5) = "~/user/UserInfo.aspx.vb"
                dependencies(6) = "~/Control/LookUserInfo.ascx"
                dependencies(7) = "~/Control/LookUserInfo_Other.ascx.vb"
                dependencies(8) = "~/user/UserInfo.aspx"
                dependencies(9) = "~/MasterPage.master"
                pageFileDependencies = GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
        End Sub

        ''' <summary>
        ''' A 30 px strip holding the 设置头像 link. The link only calls the client function
        ''' showPopWindow and does not post back.
        ''' </summary>
        Private Function BuildControlPanel1() As System.Web.UI.WebControls.Panel
            Dim contentPanel As System.Web.UI.WebControls.Panel = New System.Web.UI.WebControls.Panel()
            ' Assigning to Panel1 lets the inherited designer field refer to this panel.
            Panel1 = contentPanel
            ' The skin from the page theme, which BuildControlTree sets to Glass, is applied
            ' before the ID and size. The explicit Height and Width set next replace any skin
            ' values for those properties.
            contentPanel.ApplyStyleSheetSkin(Me)
            contentPanel.ID = "Panel1"
            contentPanel.Height = New System.Web.UI.WebControls.Unit(30.0, System.Web.UI.WebControls.UnitType.Pixel)
            contentPanel.Width = New System.Web.UI.WebControls.Unit(100.0, System.Web.UI.WebControls.UnitType.Percentage)
            Dim parser As IParserAccessor = contentPanel
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div id=""setImg"" style=""text-align:right""><a href=""javascript:void(0)"" onclick=""showPopWindow('UpUserImage.aspx','上传头像')"">设置头像</a></div>" & vbCrLf & "                 "))
            Return contentPanel
        End Function

        Private Function BuildControllookuserother1() As control_lookuserinfo_other_ascx
            Dim userControl As control_lookuserinfo_other_ascx = New control_lookuserinfo_other_ascx()
            lookuserother1 = userControl
            ' Attaches the user control to this page before its ID is set, so it joins the tree
            ' without LoadControl.
            userControl.InitializeAsUserControl(Me.Page)
            userControl.ID = "lookuserother1"
            Return userControl
        End Function

        ''' <summary>
        ''' The panel is added before the LookUserInfo_Other control, so the 设置头像 link strip renders
        ''' above the other user details in tab 0.
        ''' </summary>
        Private Sub BuildUserInfoTabControls(ByVal controls As ControlCollection)
            Dim contentPanel As System.Web.UI.WebControls.Panel = BuildControlPanel1()
            controls.Add(contentPanel)
            Dim otherInfo As control_lookuserinfo_other_ascx = BuildControllookuserother1()
            controls.Add(otherInfo)
        End Sub

        Private Function BuildUserInfoTab() As DevExpress.Web.ASPxTabControl.TabPage
            Dim tab As DevExpress.Web.ASPxTabControl.TabPage = New DevExpress.Web.ASPxTabControl.TabPage()
            ' Name equals Text. Changing only Text leaves any lookup by Name unaffected.
            tab.Name = "用户信息"
            tab.Text = "用户信息"
            BuildUserInfoTabControls(tab.Controls)
            Return tab
        End Function

        ''' <summary>
        ''' This uses the same pattern as BuildControllookuserother1. It assigns the inherited
        ''' field, attaches the control to the page, and then sets its ID.
        ''' </summary>
        Private Function BuildControllookuserinfo1() As control_lookuserinfo_ascx
            Dim userControl As control_lookuserinfo_ascx = New control_lookuserinfo_ascx()
            lookuserinfo1 = userControl
            userControl.InitializeAsUserControl(Me.Page)
            userControl.ID = "lookuserinfo1"
            Return userControl
        End Function

        ''' <summary>
        ''' The registration tab holds just the one LookUserInfo control.
        ''' </summary>
        Private Sub BuildRegisterTabControls(ByVal controls As ControlCollection)
            Dim registerInfo As control_lookuserinfo_ascx = BuildControllookuserinfo1()
            controls.Add(registerInfo)
        End Sub

        Private Function BuildRegisterTab() As DevExpress.Web.ASPxTabControl.TabPage
            Dim tab As DevExpress.Web.ASPxTabControl.TabPage = New DevExpress.Web.ASPxTabControl.TabPage()
            tab.Name = "注册信息"
            tab.Text = "注册信息"
            BuildRegisterTabControls(tab.Controls)
            Return tab
        End Function

        ''' <summary>
        ''' Add order fixes the tab indices: 0 is user info and 1 is registration info.
        ''' </summary>
        Private Sub BuildTabPages(ByVal pages As DevExpress.Web.ASPxTabControl.TabPageCollection)
            Dim userInfoTab As DevExpress.Web.ASPxTabControl.TabPage = BuildUserInfoTab()
            pages.Add(userInfoTab)
            Dim registerTab As DevExpress.Web.ASPxTabControl.TabPage = BuildRegisterTab()
            pages.Add(registerTab)
        End Sub

        Private Function BuildControlASPxPageControl1() As DevExpress.Web.ASPxTabControl.ASPxPageControl
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = New DevExpress.Web.ASPxTabControl.ASPxPageControl()
            ASPxPageControl1 = pageControl
            ' TemplateControl is set to this page before the skin and ID are applied, which ties
            ' the tab control to this page's template.
            pageControl.TemplateControl = Me
            pageControl.ApplyStyleSheetSkin(Me)
            pageControl.ID = "ASPxPageControl1"
            ' Index 0 opens the user-info tab by default.
            pageControl.ActiveTabIndex = 0
            ' The tab control has a fixed size of 600 by 255 pixels.
            pageControl.Height = New System.Web.UI.WebControls.Unit(255.0, System.Web.UI.WebControls.UnitType.Pixel)
            pageControl.Width = New System.Web.UI.WebControls.Unit(600.0, System.Web.UI.WebControls.UnitType.Pixel)
            ' Tabs are filled only after the size and the active index are set. ActiveTabIndex 0
            ' therefore refers to the user-info tab that BuildTabPages adds first.
            BuildTabPages(pageControl.TabPages)
            Return pageControl
        End Function

        ''' <summary>
        ''' This receives the container for the ContentPlaceHolder1 content. It is called through
        ''' the template delegate registered in BuildControlTree, not directly.
        ''' </summary>
        Private Sub BuildControlContent1(ByVal container As Control)
            Dim parser As IParserAccessor = container
            ' The literal after the tab control closes the td, tr and table elements it opens.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7351, 367, True))
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = BuildControlASPxPageControl1()
            parser.AddParsedSubObject(pageControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                <br />" & vbCrLf & vbCrLf & "            </td>" & vbCrLf & vbCrLf & "        </tr>" & vbCrLf & "    </table>      " & vbCrLf & "              " & vbCrLf))
        End Sub

        ''' <summary>
        ''' The master page, title and theme are set here before InitializeCulture and
        ''' AddContentTemplate. The page itself gets only a line-break literal, and all visible
        ''' content goes through ContentPlaceHolder1.
        ''' </summary>
        Private Sub BuildControlTree(ByVal page As user_userinfo_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Title = "用户信息"
            page.Theme = "Glass"
            InitializeCulture()
            ' The content is built lazily. BuildControlContent1 runs only when the template is
            ' instantiated into the placeholder.
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must precede BuildControlTree, because CreateResourceBasedLiteralControl reads
            ' from this resource.
            Me.SetStringResourcePointer(pageStringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(pageFileDependencies)
            ' Turns on request validation for form, query string and cookie input.
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -608831705
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes the request to the base handler. Unlike the other page class, this override
            ' has no Implements clause.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
