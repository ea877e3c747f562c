Option Strict On
Option Explicit On

Imports Business
Namespace Global.ASP
''' <summary>
''' Page class for ~/user/LookUpLoadFiles_My.aspx. It uses MasterPage.master and fills
''' ContentPlaceHolder1 with a single LookUpLoadFiles_My user control placed between line breaks.
''' </summary>
Public Class user_lookuploadfiles_my_aspx
    Inherits Business.user_LookUpLoadFiles_My
    Implements System.Web.IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/user/LookUpLoadFiles_My.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A bound of 11 gives twelve paths: this page, the master page and four user controls,
            ' each with its .cs file. Editing any of them invalidates the compiled page.
            Dim dependencies(11) As String
            dependencies(0) = "~/Control/ShowUserInfo.ascx.cs"
            dependencies(1) = "~/Control/UserStatus.ascx.cs"
            dependencies(2) = "~/user/LookUpLoadFiles_My.aspx"
            dependencies(3) = "~/user/LookUpLoadFiles_My.aspx.cs"
            dependencies(4) = "~/Control/LookUpLoadFiles_My.ascx.cs"
            dependencies(5) = "~/Control/UserStatus.ascx"
            dependencies(6) = "~/Control/ShowSendMsg.ascx"
            dependencies(7) = "~/MasterPage.master"
            dependencies(8) = "~/Control/LookUpLoadFiles_My.ascx"
            dependencies(9) = "~/Control/ShowUserInfo.ascx"
            dependencies(10) = "~/MasterPage.master.cs"
            dependencies(11) = "~/Control/ShowSendMsg.ascx.cs"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Creates the user control and stores it in the inherited LookUpLoadFiles_My1 field, so
    ''' code-behind can use it.
    ''' </summary>
    Private Function __BuildControlLookUpLoadFiles_My1() As control_lookuploadfiles_my_ascx
        Dim userControl As New control_lookuploadfiles_my_ascx()
        LookUpLoadFiles_My1 = userControl
        ' The control is tied to this page before its ID is set and before it joins the tree.
        userControl.InitializeAsUserControl(Me.Page)
        userControl.ID = "LookUpLoadFiles_My1"
        Return userControl
    End Function

    ''' <summary>
    ''' Body of the content template. It runs only when the master page instantiates the content,
    ''' not when the page is constructed.
    ''' </summary>
    Private Sub __BuildControlContent1(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<br />" & vbCrLf & vbCrLf))
        Dim userControl As control_lookuploadfiles_my_ascx = __BuildControlLookUpLoadFiles_My1()
        parser.AddParsedSubObject(userControl)
        ' Twenty-seven break tags pad the space below the control.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & _
            "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & _
            "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & _
            "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & _
            "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & _
            "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & "<br />" & vbCrLf & _
            "<br />" & vbCrLf & "<br />" & vbCrLf))
    End Sub

    ''' <summary>
    ''' MasterPageFile and Theme must be assigned this early. Assigning them after PreInit throws.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As user_lookuploadfiles_my_aspx)
        __ctrl.MasterPageFile = "~/MasterPage.master"
        __ctrl.Title = "管理我的资源"
        __ctrl.Theme = "Glass"
        InitializeCulture()
        ' The key has to match a ContentPlaceHolder ID in MasterPage.master, otherwise the master
        ' page rejects the content.
        AddContentTemplate("ContentPlaceHolder1", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent1)))
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' The string resource pointer is set before the tree is built. Dependencies are added after
    ''' it, and request validation comes last.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Identifies this page type when posted view state is checked. Changing the value breaks
    ''' postbacks of pages already rendered.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 644852422
    End Function

    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext) Implements System.Web.IHttpHandler.ProcessRequest
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
