Imports System.IO
Imports System.Drawing
Partial Class user_UpUserImage
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 上传头像：保存为当前用户的照片（GetUserImage.aspx、GetHeadPic.aspx 以 JPEG 送出）
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' HasFile is false both when no file was chosen and when the chosen file has no content,
        ' so either case stops here with the prompt.
        If Not FileUpload1.HasFile Then
            Label1.Text = "请选择头像图片！"
            Exit Sub
        End If
        Try
            ' The bytes are decoded only to check that they form an image; the decoded image is
            ' disposed at once. Bytes that are not a valid image make Image.FromStream throw
            ' ArgumentException.
            Image.FromStream(New MemoryStream(FileUpload1.FileBytes)).Dispose()
        Catch ex As ArgumentException
            Label1.Text = "只能上传图片文件！"
            Exit Sub
        End Try
        ' The same raw bytes are stored under the logged-in member's name; when SetUserImage
        ' returns False the label keeps its previous text.
        If UserInfoClass.SetUserImage(Membership.GetUser().UserName, FileUpload1.FileBytes) Then
            Label1.Text = "上传成功！"
        End If
    End Sub
End Class
