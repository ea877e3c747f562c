' Shows site news five items to a page with a DevExpress pager, plus an edit panel that only
' admins see. Every reload goes through SetRepeaterPageIndex, which reads the whole table, pages
' it and rebinds the repeater. The pager handler and DeleteItem both pass the pager's page plus
' one.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class Control_SiteNews
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If (Not Page.IsPostBack) Then

            Panel_Edit.Visible = IsAdmin()

            '绑定数据
            SetRepeaterPageIndex(1)

        End If
    End Sub
    ''' <summary>
    ''' True only for a signed-in user in the admin role.
    ''' </summary>
    Public Function IsAdmin() As Boolean

        If (System.Web.Security.Membership.GetUser() Is Nothing) Then

            Return False
        End If
        If Not (Roles.IsUserInRole(System.Web.Security.Membership.GetUser().UserName, "admin")) Then

            Return False
        End If

        Return True
    End Function
    Dim pds As PagedDataSource
    ''' <summary>
    ''' Takes a 1-based page number; PagedDataSource counts from 0, hence the minus one below.
    ''' </summary>
    Private Sub SetRepeaterPageIndex(ByVal pageIndex As Integer)
        If pageIndex < 1 Then pageIndex = 1
        Dim newsBll As New ShiTiBLL.SiteNewsBLL
        Dim d_table As DataTable = newsBll.GetTableByDateDesc
        pds = New PagedDataSource
        pds.DataSource = d_table.DefaultView
        pds.CurrentPageIndex = pageIndex - 1
        pds.AllowPaging = True
        pds.PageSize = 5
        ' After a delete the page asked for may lie past the last one: show the last one then.
        If pds.CurrentPageIndex >= pds.PageCount Then pds.CurrentPageIndex = Math.Max(pds.PageCount - 1, 0)


        ' With 12 rows at five per page there are 3 pages. A request for page 4 gives index 3,
        ' which the clamp above turns into 2, and the pager is then set to index 2 for 12 items.
        ' With one page or fewer the pager is hidden.
        If pds.PageCount > 1 Then
            ASPxPager1.PageIndex = pds.CurrentPageIndex
            ASPxPager1.ItemCount = pds.DataSourceCount
            ASPxPager1.ItemsPerPage = pds.PageSize
        Else
            ASPxPager1.Visible = False
        End If
        Repeater1.DataSource = pds
        Repeater1.DataBind()
    End Sub
    Protected Sub ASPxPager1_PageIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The pager's index starts at 0, so one is added to get the 1-based number
        ' SetRepeaterPageIndex expects.
        SetRepeaterPageIndex(ASPxPager1.PageIndex + 1)

    End Sub
    Protected Sub DeleteItem(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim deleteButton As LinkButton = DirectCast(sender, LinkButton)


        ' Holds the news ID set on the button; Convert.ToInt32 throws if it is not numeric.
        Dim newsId As String = deleteButton.CommandArgument


        Dim newsBll As New ShiTiBLL.SiteNewsBLL

        If (newsBll.Delete(Convert.ToInt32(newsId))) Then
            ' Rebinds the page being viewed. If the delete emptied the last page, the clamp in
            ' SetRepeaterPageIndex moves back one page.
            SetRepeaterPageIndex(ASPxPager1.PageIndex + 1)
        Else
            Me.Page.ClientScript.RegisterStartupScript(Me.Page.GetType, "showmsg", "<script>alert('删除失败！');</script>")
        End If

    End Sub

End Class
