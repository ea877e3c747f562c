Imports System.IO
Imports System.Drawing
Partial Class user_GetUserImage
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An id parameter takes precedence over name; when neither is given, nothing is written
        ' and the response is not ended here.
        If (Not String.IsNullOrEmpty(Request("id"))) Then

            Dim image As Byte() = UserInfoClass.GetUserImage(Request("id"), True)
            WriteBinaryImage(image)
        ElseIf (Not String.IsNullOrEmpty(Request("name"))) Then
            ' The name is URL-decoded before lookup, and the False flag marks it as a name rather
            ' than an id.
            Dim image As Byte() = UserInfoClass.GetUserImage(Server.UrlDecode(Request("name")), False)
            WriteBinaryImage(image)
        End If
    End Sub
    
    Private Sub WriteBinaryImage(ByVal imageBytes As Byte())
        If (Not imageBytes Is Nothing) Then
            Response.ContentType = "image/jpeg"
            Using stream As New MemoryStream(imageBytes)
                ' The stored bytes are decoded and re-encoded, so the output is always JPEG; bytes
                ' that are not a readable image make Image.FromStream throw.
                Using bitmap As Bitmap = CType(Image.FromStream(stream), Bitmap)
                    bitmap.Save(Response.OutputStream, Imaging.ImageFormat.Jpeg)
                End Using
            End Using
        Else
            ' With no image, only the content type is set and the body stays empty.
            Response.ContentType = "image/gif"
        End If
        Response.Cache.SetNoServerCaching() ' Mono would cache an ended response; ASP.NET skips the cache after Response.End
        Response.End()

    End Sub
    
End Class
