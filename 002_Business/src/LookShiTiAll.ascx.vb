' A user control that lists questions in a DevExpress grid fed by SqlDataSource1. Setting
' bIsUserEdit to True limits rows to those added by the logged-in user and shows the edit and
' delete columns. The flag is kept in ViewState, so Page_Load can restore the filter on postbacks.
' bIsManageMode shows only the delete column.
Imports DevExpress.Web.ASPxGridView
Imports ShiTiBLL
Imports System.Web.Security

Partial Class Control_LookShiTiAll
    Inherits System.Web.UI.UserControl

    '本控件是学生登录的一部分，只允许显示所有题目和创建试卷等
    Private _bIsUserEdit As Boolean
    ''' <summary>
    ''' 设置是否是用户编辑方式
    ''' True使用户编辑方式，只允许显示自己登录的题目并且可以删除修改添加题目
    ''' </summary>
    Public Property bIsUserEdit() As Boolean
        Set(ByVal value As Boolean)
            _bIsUserEdit = value
            ' Saved so that later postbacks, where the setter may not run, still apply the user
            ' filter.
            ViewState("bIsUserEdit") = value
            If _bIsUserEdit Then
                ' Doubling quotes keeps the user name inside the literal, so O'Neil becomes
                ' 添加者='O''Neil'.
                SqlDataSource1.FilterExpression = "添加者='" + Membership.GetUser.UserName.Replace("'", "''") + "'"
                ASPxGridView1.DataBind()
                ASPxGridView1.Columns("编辑").Visible = True
                ASPxGridView1.Columns("删除").Visible = True
                ' The filter row is hidden here because the rows are already limited to one user.
                ASPxGridView1.Settings.ShowFilterRow = False
            Else
                SqlDataSource1.FilterExpression = ""
                ASPxGridView1.DataBind()
                ASPxGridView1.Columns("编辑").Visible = False
                ASPxGridView1.Columns("删除").Visible = False
                ASPxGridView1.Settings.ShowFilterRow = True
            End If
        End Set
        Get
            Return _bIsUserEdit
        End Get
    End Property


    Private _bIsManagerMode As Boolean
    Public WriteOnly Property bIsManageMode() As Boolean
        Set(ByVal value As Boolean)
            _bIsManagerMode = value
            ' Setting False changes no columns; they keep whatever state they had.
            If _bIsManagerMode Then
                ASPxGridView1.Columns("删除").Visible = True
                ASPxGridView1.Columns("编辑").Visible = False
            End If
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Page.IsPostBack = False Then
            ASPxGridView1.Columns("范围1").Caption = ShiTiInfo.GetGroupName(Page, "范围1")
            ASPxGridView1.Columns("范围2").Caption = ShiTiInfo.GetGroupName(Page, "范围2")
            ASPxGridView1.Columns("范围3").Caption = ShiTiInfo.GetGroupName(Page, "范围3")
            ASPxGridView1.Columns("范围4").Caption = ShiTiInfo.GetGroupName(Page, "范围4")
        ElseIf CBool(ViewState("bIsUserEdit")) Then
            ' 我的试题 was chosen on an earlier request: the flag and the filter stay for this one.
            _bIsUserEdit = True
            ' Set again on every postback so the grid stays limited to this user's rows.
            SqlDataSource1.FilterExpression = "添加者='" + Membership.GetUser.UserName.Replace("'", "''") + "'"
        End If

        ' On a postback the grid keeps the columns that a mode (我的试题) set before.
        If _bIsManagerMode Then
            ASPxGridView1.Columns("删除").Visible = True
            ASPxGridView1.Columns("编辑").Visible = False
        ElseIf Not Page.IsPostBack Then
            ASPxGridView1.Columns("编辑").Visible = False
            ASPxGridView1.Columns("删除").Visible = False
        End If
    End Sub


End Class
