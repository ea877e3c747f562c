Option Strict On
Option Explicit On


Imports Business
Namespace Global.ASP
''' <summary>
''' Page class for ~/user/DownLoadFiles.aspx that builds its markup in code: a head holding the
''' title and a form holding an empty div. Because it implements IHttpHandler, an instance serves
''' that URL itself.
''' </summary>
Public Class user_downloadfiles_aspx
    Inherits Business.user_DownLoadFiles
    Implements System.Web.IHttpHandler

    ''' <summary>
    ''' Shared by every instance in the application domain. The constructor fills the two fields
    ''' below once, and then sets this flag.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Every instance sets its own virtual path, but only the first instance reads the string
    ''' resource and builds the dependency list.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/user/DownLoadFiles.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A bound of 1 gives two entries, the markup file and its code-behind. A change to
            ' either one invalidates the compiled page.
            Dim dependencies(1) As String
            dependencies(0) = "~/user/DownLoadFiles.aspx"
            dependencies(1) = "~/user/DownLoadFiles.aspx.cs"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
        Dim pageTitle As New System.Web.UI.HtmlControls.HtmlTitle()
        Dim parser As System.Web.UI.IParserAccessor = pageTitle
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("无标题页"))
        Return pageTitle
    End Function

    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
        Dim pageHead As New System.Web.UI.HtmlControls.HtmlHead("head")
        Dim pageTitle As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control3()
        Dim parser As System.Web.UI.IParserAccessor = pageHead
        parser.AddParsedSubObject(pageTitle)
        Return pageHead
    End Function

    Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
        Dim newForm As New System.Web.UI.HtmlControls.HtmlForm()
        ' The inherited form1 field is set here, so code-behind can reach the form during the
        ' request.
        form1 = newForm
        newForm.ID = "form1"
        Dim parser As System.Web.UI.IParserAccessor = newForm
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
        Return newForm
    End Function

    ''' <summary>
    ''' The top-level children are added in document order: doctype and opening html tag, head,
    ''' opening body tag, form, then the closing tags. Reordering these calls reorders the rendered
    ''' HTML.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As user_downloadfiles_aspx)
        InitializeCulture()
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
        Dim pageHead As System.Web.UI.HtmlControls.HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(pageHead)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        Dim newForm As System.Web.UI.HtmlControls.HtmlForm = __BuildControlform1()
        parser.AddParsedSubObject(newForm)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' The string resource pointer is set before the tree is built, and dependencies are registered
    ''' after it. ValidateInput then checks form, query string and cookie values when they are read.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Identifies this page type when posted view state is checked. Changing the value makes
    ''' existing view state fail to load.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 783430533
    End Function

    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext) Implements System.Web.IHttpHandler.ProcessRequest
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
