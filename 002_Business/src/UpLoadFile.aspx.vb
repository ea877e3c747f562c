Imports Business
Imports System.Web.Security
Imports ShiTiBLL
Imports System.IO
Imports System.Web
Imports System.Web.Handlers
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports ShiTiBLL.Business

Partial Public Class user_UpLoadFile
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The first GET renders the upload form and selects tab index 3 of the master page control.
    ''' Any request that carries a file is handled as an upload and ended before the form renders.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Page.IsPostBack = False Then
            Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = CType(Master.FindControl("ASPxPageControl1"), DevExpress.Web.ASPxTabControl.ASPxPageControl)
            pageControl.ActiveTabIndex = 3
        End If

        ' This check does not depend on IsPostBack, so a file sent with any request is handled
        ' here.
        If Request.Files.Count > 0 Then
            Response.Clear()

            '取得上传的文件
            Dim myFile As HttpPostedFile = Request.Files(0)

            '文件长度，0表示没有上传文件
            Dim nFileLen As Integer = myFile.ContentLength

            '上传的文件保存到该数组 
            Dim myData As Byte() = New Byte(nFileLen - 1) {}

            '读取并保存上传的文件
            Dim st As Stream = myFile.InputStream

            ' For an empty file, nFileLen is 0 and myData has no elements, so AddFile receives a
            ' zero-length array.
            st.Read(myData, 0, nFileLen)

            ' Files.AddFile receives the signed-in user's name, the "group" and "fileinfo" request
            ' values, the client file name and the bytes. The upload count is raised only when
            ' AddFile returns True. Membership.GetUser returns Nothing when nobody is signed in,
            ' so this step needs an authenticated user.
            If Files.AddFile(Membership.GetUser.UserName, Request("group"), myFile.FileName, Request("fileinfo"), myData) Then
                UserInfoClass.AddUpLoadFilesCount(Membership.GetUser.UserName)
                Response.Write("上传成功！")
            Else
                Response.Write("上传失败！")
            End If

            ' Ending the response returns only the Chinese status text, without the page markup.
            Response.End()
        End If


    End Sub


End Class

Namespace Global.ASP
    ''' <summary>
    ''' Page type for ~/user/UpLoadFile.aspx. It puts a category list, a description memo, a file
    ''' picker box, a data source and the group window into ContentPlaceHolder1.
    ''' </summary>
    Public Class user_uploadfile_aspx
        Inherits user_UpLoadFile

        Private Shared pageInitialized As Boolean
        Private Shared pageStringResource As Object
        Private Shared pageFileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/user/UpLoadFile.aspx"
            If Not pageInitialized Then
                pageStringResource = Me.ReadStringResource()
                ' New String(7) gives 8 slots: the page, the master and the AddUpLoadGroup and
                ' UserStatus controls, each paired with its code file.
                Dim dependencies As String() = New String(7) {}
                dependencies(0) = "~/user/UpLoadFile.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.vb"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.vb"
                dependencies(5) = "~/user/UpLoadFile.aspx.vb"
                dependencies(6) = "~/Control/AddUpLoadGroup.ascx"
                dependencies(7) = "~/Control/AddUpLoadGroup.ascx.vb"
                pageFileDependencies = GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
        End Sub

        ''' <summary>
        ''' The combo box is linked to SqlDataSource1 by its ID. It shows 类别 and submits 类别 as its
        ''' value, and it preselects index 0, the first category returned. Client script refers to
        ''' it as grouplist.
        ''' </summary>
        Private Function BuildControlASPxComboBox1() As DevExpress.Web.ASPxEditors.ASPxComboBox
            Dim comboBox As New DevExpress.Web.ASPxEditors.ASPxComboBox()
            ASPxComboBox1 = comboBox
            comboBox.TemplateControl = Me
            comboBox.ApplyStyleSheetSkin(Me)
            comboBox.ID = "ASPxComboBox1"
            comboBox.Width = New System.Web.UI.WebControls.Unit(174.0, System.Web.UI.WebControls.UnitType.Pixel)
            comboBox.DataSourceID = "SqlDataSource1"
            comboBox.TextField = "类别"
            comboBox.ValueField = "类别"
            comboBox.SelectedIndex = 0
            comboBox.ClientInstanceName = "grouplist"
            Return comboBox
        End Function

        Private Function BuildControlASPxMemo1() As DevExpress.Web.ASPxEditors.ASPxMemo
            Dim memo As New DevExpress.Web.ASPxEditors.ASPxMemo()
            ASPxMemo1 = memo
            memo.TemplateControl = Me
            memo.ApplyStyleSheetSkin(Me)
            memo.ID = "ASPxMemo1"
            memo.Height = New System.Web.UI.WebControls.Unit(74.0, System.Web.UI.WebControls.UnitType.Pixel)
            memo.Width = New System.Web.UI.WebControls.Unit(170.0, System.Web.UI.WebControls.UnitType.Pixel)
            ' The memo's client name, fileinfo, is the same string as the request key Page_Load
            ' passes to AddFile.
            memo.ClientInstanceName = "fileinfo"
            Return memo
        End Function

        Private Function BuildControlEditButton() As DevExpress.Web.ASPxEditors.EditButton
            Dim button As New DevExpress.Web.ASPxEditors.EditButton()
            Return button
        End Function

        ''' <summary>
        ''' Adds a single default button to the edit box.
        ''' </summary>
        Private Sub BuildControlButtons(ByVal buttons As DevExpress.Web.ASPxEditors.EditButtonCollection)
            Dim button As DevExpress.Web.ASPxEditors.EditButton = BuildControlEditButton()
            buttons.Add(button)
        End Sub

        Private Sub BuildControlClientSideEvents(ByVal clientEvents As DevExpress.Web.ASPxEditors.ButtonEditClientSideEvents)
            ' Clicking that button runs client script that calls selectFile on swfu.
            clientEvents.ButtonClick = "function(s, e) { swfu.selectFile(); }"
        End Sub

        Private Function BuildControlASPxButtonEdit1() As DevExpress.Web.ASPxEditors.ASPxButtonEdit
            Dim buttonEdit As New DevExpress.Web.ASPxEditors.ASPxButtonEdit()
            ASPxButtonEdit1 = buttonEdit
            buttonEdit.TemplateControl = Me
            buttonEdit.ApplyStyleSheetSkin(Me)
            buttonEdit.ID = "ASPxButtonEdit1"
            buttonEdit.ClientInstanceName = "txtFileName"
            ' The box is read-only, so its text cannot be typed. It changes only through script.
            buttonEdit.ReadOnly = True
            buttonEdit.EnableClientSideAPI = False
            BuildControlButtons(buttonEdit.Buttons)
            BuildControlClientSideEvents(buttonEdit.ClientSideEvents)
            Return buttonEdit
        End Function

        ''' <summary>
        ''' Supplies the category list by selecting 类别 from filegroup. It uses the
        ''' ShiTiConnectionString entry that the other pages also use.
        ''' </summary>
        Private Function BuildControlSqlDataSource1() As System.Web.UI.WebControls.SqlDataSource
            Dim dataSource As New System.Web.UI.WebControls.SqlDataSource()
            SqlDataSource1 = dataSource
            dataSource.TemplateControl = Me
            dataSource.ID = "SqlDataSource1"
            dataSource.SelectCommand = "SELECT [类别] FROM [filegroup]"
            dataSource.ConnectionString = Convert.ToString(System.Web.Compilation.ConnectionStringsExpressionBuilder.GetConnectionString("ShiTiConnectionString"), System.Globalization.CultureInfo.CurrentCulture)
            Return dataSource
        End Function

        ''' <summary>
        ''' Creates the group window user control, stores it in AddUpLoadGroupWindow1, and binds it
        ''' to the page before its ID is set.
        ''' </summary>
        Private Function BuildControlAddUpLoadGroupWindow1() As control_adduploadgroup_ascx
            Dim groupWindow As New control_adduploadgroup_ascx()
            AddUpLoadGroupWindow1 = groupWindow
            groupWindow.InitializeAsUserControl(Me.Page)
            groupWindow.ID = "AddUpLoadGroupWindow1"
            Return groupWindow
        End Function

        ''' <summary>
        ''' The four resource-based literals are read back to back from the page string resource.
        ''' Each start plus its length gives the next start: 4835+634=5469, 5469+538=6007 and
        ''' 6007+311=6318. The last chunk runs from 6318 for 1033 characters.
        ''' </summary>
        Private Sub BuildControlContent1(ByVal container As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4835, 634, False))
            Dim comboBox As DevExpress.Web.ASPxEditors.ASPxComboBox = BuildControlASPxComboBox1()
            parser.AddParsedSubObject(comboBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5469, 538, False))
            Dim memo As DevExpress.Web.ASPxEditors.ASPxMemo = BuildControlASPxMemo1()
            parser.AddParsedSubObject(memo)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6007, 311, False))
            Dim buttonEdit As DevExpress.Web.ASPxEditors.ASPxButtonEdit = BuildControlASPxButtonEdit1()
            parser.AddParsedSubObject(buttonEdit)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6318, 1033, False))
            Dim dataSource As System.Web.UI.WebControls.SqlDataSource = BuildControlSqlDataSource1()
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim groupWindow As control_adduploadgroup_ascx = BuildControlAddUpLoadGroupWindow1()
            parser.AddParsedSubObject(groupWindow)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal pageControl As user_uploadfile_aspx)
            ' The master page, title and Glass theme are set in FrameworkInitialize, before
            ' PreInit ends, which is when these values take effect.
            pageControl.MasterPageFile = "~/MasterPage.master"
            pageControl.Title = "资源上传"
            pageControl.Theme = "Glass"
            InitializeCulture()
            AddContentTemplate("ContentPlaceHolder1", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As System.Web.UI.IParserAccessor = pageControl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The string resource pointer must be set before BuildControlTree, because
            ' BuildControlContent1 reads its literal markup from that resource.
            Me.SetStringResourcePointer(pageStringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(pageFileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 987165126
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
