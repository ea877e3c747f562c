' Adds or edits one site news item, with a title and an HTML body, through ShiTiBLL.SiteNewsBLL.
' On the first request the id value picks the mode: none means add, while a value means edit and
' loads that item into the text box and HTML editor. The mode and the id are kept in view state so
' that Button_Submit_Click, on postback, knows whether to call Insert or UpDate and with which ID.
' The admin_newsedit_aspx class below builds the controls, places static markup from a string
' resource between them and wires the submit button's Click to that handler.
Imports Business
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Drawing
Partial Class admin_NewsEdit
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            Dim pagecontrol As DevExpress.Web.ASPxTabControl.ASPxPageControl = Me.Master.FindControl("ASPxPageControl1")
            pagecontrol.ActiveTabIndex = 5

            ' Request("id") searches the query string, form, cookies and server variables, and an
            ' empty value is treated the same as a missing one.
            Dim id As String = Request("id")
            If String.IsNullOrEmpty(id) Then
                Button_Submit.Text = "添加"
                Me.ViewState("Action") = "Add"
            Else
                Button_Submit.Text = "更新"
                Me.ViewState("Action") = "Edit"
                ' Kept as the raw string and converted again on submit, so the request's id is not
                ' needed after the first load.
                Me.ViewState("id") = id
                Dim oBll As New ShiTiBLL.SiteNewsBLL

                ' Convert.ToInt32 throws FormatException for a non-numeric id such as "abc", so
                ' the id must be an integer string such as "12".
                Dim oNews As ShiTiBLL.SiteNews = oBll.GetOneSiteNews(Convert.ToInt32(id))
                Me.ASPxTextBox1.Text = oNews.Title
                Me.HtmlEditor1.Text = oNews.Content
            End If
        End If
    End Sub

    Protected Sub Button_Submit_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Any action other than "Add", including no stored action at all, falls into the edit
        ' branch below.
        If CStr(Me.ViewState("Action")) = "Add" Then
            Dim oNews As New ShiTiBLL.SiteNews
            oNews.Title = Me.ASPxTextBox1.Text
            oNews.Content = Me.HtmlEditor1.Text

            Dim oBll As New ShiTiBLL.SiteNewsBLL
            ' After a successful insert the fields are reset to prompt text but the action stays
            ' "Add", so the next submit inserts another item instead of updating this one.
            If oBll.Insert(oNews) Then
                Me.ASPxTextBox1.Text = "输入新的主题"
                Me.HtmlEditor1.Text = "输入新的内容"

                ' Both branches register under the same key "msg", but only one runs per postback,
                ' and the script fires when the returned page loads in the browser.
                ClientScript.RegisterStartupScript(Me.GetType, "msg", "<script>alert('添加成功！');</script>")
            Else
                ClientScript.RegisterStartupScript(Me.GetType, "msg", "<script>alert('添加失败！');</script>")
            End If
        Else
            Dim oNews As New ShiTiBLL.SiteNews
            ' Convert.ToInt32 of a missing view state entry gives 0; with "12" stored on the first
            ' load, the update targets ID 12.
            oNews.ID = Convert.ToInt32(Me.ViewState("id"))
            oNews.Title = Me.ASPxTextBox1.Text
            oNews.Content = Me.HtmlEditor1.Text

            Dim oBll As New ShiTiBLL.SiteNewsBLL
            If oBll.UpDate(oNews) Then
                ClientScript.RegisterStartupScript(Me.GetType, "msg", "<script>alert('更新成功！');</script>")
            Else
                ClientScript.RegisterStartupScript(Me.GetType, "msg", "<script>alert('更新失败！');</script>")
            End If

        End If

    End Sub

    Protected Shadows ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
End Class

Namespace Global.ASP
    Public Class admin_newsedit_aspx
        Inherits admin_NewsEdit

        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds the page's static markup, read once and shared by all instances;
        ''' FrameworkInitialize points each instance at it before building controls.
        ''' </summary>
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/NewsEdit.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/NewsEdit.aspx"
                dependencies(1) = "~/Control/UserStatus.ascx"
                dependencies(2) = "~/Control/UserStatus.ascx.cs"
                dependencies(3) = "~/MasterPage.master"
                dependencies(4) = "~/MasterPage.master.cs"
                dependencies(5) = "~/admin/NewsEdit.aspx.cs"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        Private Function BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ScriptManager1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        Private Function BuildControlASPxTextBox1() As DevExpress.Web.ASPxEditors.ASPxTextBox
            Dim ctrl As New DevExpress.Web.ASPxEditors.ASPxTextBox()
            ASPxTextBox1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ASPxTextBox1"
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ' MaxLength limits the title typed in the browser to 20 characters.
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        Private Function BuildControlHtmlEditor1() As Winthusiasm.HtmlEditor.HtmlEditor
            Dim ctrl As New Winthusiasm.HtmlEditor.HtmlEditor()
            HtmlEditor1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "HtmlEditor1"
            ctrl.Height = New Unit(500.0, UnitType.Pixel)
            ctrl.Width = New Unit(750.0, UnitType.Pixel)
            ctrl.DialogButtonBarColor = Color.FromArgb(215, 233, 241)
            ctrl.DialogHeadingColor = Color.FromArgb(215, 233, 241)
            ctrl.DialogSelectedTabColor = Color.FromArgb(193, 210, 238)
            ctrl.DialogUnselectedTabColor = Color.FromArgb(193, 210, 238)
            ctrl.EditorBorderColor = Color.FromArgb(215, 233, 241)
            ctrl.NoToolstripBackgroundImage = True
            ctrl.SelectedTabBackColor = SystemColors.Desktop
            ctrl.TabBackColor = Color.FromArgb(215, 233, 241)
            ctrl.TabMouseOverColor = Color.FromArgb(215, 233, 241)
            ctrl.ToolbarColor = Color.FromArgb(215, 233, 241)
            Return ctrl
        End Function

        Private Function BuildControlButton_Submit() As Button
            Dim ctrl As New Button()
            Button_Submit = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Button_Submit"
            ' Page_Load replaces this text on the first request with the add or update label, and
            ' view state keeps that label on postbacks.
            ctrl.Text = "Button"
            ctrl.Width = New Unit(100.0, UnitType.Pixel)
            ' On a postback the Click handler runs after Page_Load, which by then skips its
            ' first-request setup.
            AddHandler ctrl.Click, AddressOf Me.Button_Submit_Click
            Return ctrl
        End Function

        Private Sub BuildControlContent1(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "    <div>" & vbCrLf & "        "))
            Dim scriptManager As ScriptManager = BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            ' Static markup is read from the string resource by offset and length. The first chunk
            ' covers characters 0 to 372 (length 373), and the second starts at 373 with length
            ' 331, so the two chunks follow each other with no gap. The last argument marks
            ' whether a chunk is plain ASCII.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 373, False))
            Dim textBox As DevExpress.Web.ASPxEditors.ASPxTextBox = BuildControlASPxTextBox1()
            parser.AddParsedSubObject(textBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(373, 331, True))
            Dim editor As Winthusiasm.HtmlEditor.HtmlEditor = BuildControlHtmlEditor1()
            parser.AddParsedSubObject(editor)
            ' Closes the editor's cell and opens the right-aligned cell for the button; with the
            ' resource chunks and the last literal, it must form one complete table around the
            ' controls.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                <td style=""width: 8px"">" & vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                <td align=""right"" colspan=""2"" style=""height: 21px; width: 653px;"">" & vbCrLf & "                    "))
            Dim submitButton As Button = BuildControlButton_Submit()
            parser.AddParsedSubObject(submitButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                <td style=""width: 8px;"">" & vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "        &nbsp;" & vbCrLf & "    </div>" & vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal page As admin_newsedit_aspx)
            page.MasterPageFile = "~/MasterPage.master"
            page.Theme = "Glass"
            page.Title = "站点内容编辑"
            Me.InitializeCulture()
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildControlContent1)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before BuildControlTree, because the resource-based literals built there
            ' read from the pointer set here.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Request validation is enabled here, so posted values are checked for markup when the
            ' page code reads them.
            Me.Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1633952074
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
