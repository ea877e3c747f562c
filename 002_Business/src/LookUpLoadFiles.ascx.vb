' Lists uploaded files for lookup. On first load it fills one dropdown with file group names and
' another with membership user names. On postback it turns both selections into a filter
' expression on the data source and rebinds the file view.
Imports System
Imports System.Collections
Imports System.Web.Security


Partial Class Control_LookUpLoadFiles
    Inherits System.Web.UI.UserControl

    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return DirectCast(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return DirectCast(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property



    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            Dim groupNames As ArrayList = Business.Files.GetGroupNameList()
            For i As Integer = 0 To groupNames.Count - 1
                ASPxComboBox1.Items.Add(groupNames(i).ToString, groupNames(i))
            Next

            Dim Users As MembershipUserCollection = Membership.GetAllUsers
            ' With zero users, Count - 1 is -1, which declares an empty array, so the loop below
            ' adds nothing.
            Dim userArray(Users.Count - 1) As MembershipUser
            Users.CopyTo(userArray, 0)

            Dim userName As String = String.Empty
            For i As Integer = 0 To userArray.Length - 1
                userName = userArray(i).UserName
                ASPxComboBox_user.Items.Add(userName, userName)
            Next


        Else
            Dim strFilter As String = String.Empty
            ' Choosing 全部 matches any non-empty 类别 value instead of dropping the clause.
            If ASPxComboBox1.SelectedItem.Text = "全部" Then
                strFilter = "类别<>''"
            Else
                ' Doubling single quotes keeps the selected text a literal, so O'Neil becomes
                ' 'O''Neil'.
                strFilter = "类别='" & Replace(ASPxComboBox1.SelectedItem.Text, "'", "''") & "'"
            End If


            If ASPxComboBox_user.SelectedItem.Text = "全部" Then
                ' The user clause is joined with AND, so a row must satisfy both the group and the
                ' uploader conditions.
                strFilter = strFilter & " AND [上传者]<> ''"
            Else
                strFilter = strFilter & " AND [上传者]='" & Replace(ASPxComboBox_user.SelectedItem.Text, "'", "''") & "'"
            End If

            SqlDataSource1.FilterExpression = strFilter
            ' Rebinding makes the view read the data again under the new filter.
            ASPxDataView1.DataBind()
        End If
    End Sub
End Class
