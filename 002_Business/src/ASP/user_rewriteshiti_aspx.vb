Imports Business
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
''' <summary>
''' Renders a standalone XHTML document with no master page or theme. It has a head with a fixed
''' title and a form that contains only an empty div.
''' </summary>
Public Class user_rewriteshiti_aspx
    Inherits user_ReWriteShiti
    Implements System.Web.IHttpHandler

    ''' <summary>
    ''' The shared flag means the string resource and dependency list are loaded once and then
    ''' reused by every instance.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/user/ReWriteShiti.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Two entries are listed, the page markup and its code file, so editing either one
            ' invalidates the page.
            Dim dependencies(1) As String
            dependencies(0) = "~/user/ReWriteShiti.aspx"
            dependencies(1) = "~/user/ReWriteShiti.aspx.cs"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Private Function __BuildControl__control3() As HtmlTitle
        Dim title As New HtmlTitle()
        Dim parser As IParserAccessor = title
        parser.AddParsedSubObject(New LiteralControl("无标题页"))
        Return title
    End Function

    ''' <summary>
    ''' The title is added as a child of the head created with the "head" tag, making it the page's
    ''' title element.
    ''' </summary>
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim title As HtmlTitle = __BuildControl__control3()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(title)
        Return head
    End Function

    Private Function __BuildControlform1() As HtmlForm
        Dim form As New HtmlForm()
        ' Assigns the inherited form1 field so base class code can reach this form.
        form1 = form
        form.ID = "form1"
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
        Return form
    End Function

    ''' <summary>
    ''' The order of the AddParsedSubObject calls is the render order: doctype and html open tag,
    ''' then head, body open, form, and finally the closing tags.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As user_rewriteshiti_aspx)
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        Dim form As HtmlForm = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the other pages: base initialization, string resource pointer,
    ''' tree build, dependencies, then input validation.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Fixed value returned for this page class.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 783430533
    End Function

    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
