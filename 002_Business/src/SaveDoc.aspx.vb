Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO
Imports System.Web.Security

''' <summary>
''' 试题编辑页(ShiTiEdit.aspx)的提交脚本通过 Office 控件把试题信息和问题、答案文档发送到这里，
''' 保存为当前用户的一道新试题。失败时返回 -1。
''' </summary>
Partial Public Class user_SaveDoc
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Answers the submit script with plain text only: "OK" when the question is saved, otherwise
    ''' "-1".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Discards anything already buffered, so the body holds nothing but the status text.
        Response.Clear()

        ' A post without uploaded files gets -1 without touching the database.
        If Request.Files.Count > 0 Then
            Try
                ' With nobody logged in, GetUser() gives Nothing, and the exception this raises is
                ' caught below as -1.
                Dim userName As String = Membership.GetUser().UserName
                Dim conntStr = ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ConnectionString
                Dim insertConn As New SqlConnection(conntStr)
                insertConn.Open()

                Dim strInsert As String = "INSERT INTO [shiti] ([添加者], [范围1], [范围2], [范围3], [范围4], [题型], [难度], [来源], [修改日期], [添加日期], [描述], [知识点], [问题], [答案]) VALUES (@添加者, @范围1, @范围2, @范围3, @范围4, @题型, @难度, @来源, @修改日期, @添加日期, @描述, @知识点, @问题, @答案)"
                Dim sqlcm As New SqlCommand(strInsert, insertConn)

                '页面脚本用 escape() 编码了各个字段
                sqlcm.Parameters.AddWithValue("@添加者", userName)
                sqlcm.Parameters.AddWithValue("@范围1", Server.UrlDecode(Request.Form("fanwei1")))
                sqlcm.Parameters.AddWithValue("@范围2", Server.UrlDecode(Request.Form("fanwei2")))
                sqlcm.Parameters.AddWithValue("@范围3", Server.UrlDecode(Request.Form("fanwei3")))
                sqlcm.Parameters.AddWithValue("@范围4", Server.UrlDecode(Request.Form("fanwei4")))
                sqlcm.Parameters.AddWithValue("@题型", Server.UrlDecode(Request.Form("tixing")))
                sqlcm.Parameters.AddWithValue("@难度", Server.UrlDecode(Request.Form("nandu")))
                sqlcm.Parameters.AddWithValue("@来源", Server.UrlDecode(Request.Form("laiyuan")))
                ' The modified date and the added date are both set to the moment of upload.
                sqlcm.Parameters.AddWithValue("@修改日期", Date.Now)
                sqlcm.Parameters.AddWithValue("@添加日期", Date.Now)
                sqlcm.Parameters.AddWithValue("@描述", Server.UrlDecode(Request.Form("miaoshu")))
                sqlcm.Parameters.AddWithValue("@知识点", Server.UrlDecode(Request.Form("zhishidian")))
                ' Binary parameters: a byte array when the file field was posted, DBNull when it
                ' was not.
                sqlcm.Parameters.Add("@问题", SqlDbType.Image).Value = ReadFile(Request.Files("ask"))
                sqlcm.Parameters.Add("@答案", SqlDbType.Image).Value = ReadFile(Request.Files("answer"))

                sqlcm.ExecuteNonQuery()
                insertConn.Close()

                ' The user's question count rises only after the insert has run without error.
                UserInfoClass.AddShiTiCount(userName)
                Response.Write("OK")
            Catch ex As Exception
                Response.Write("-1")
            End Try
            ' Response.End stops the page by throwing ThreadAbortException. Kept outside the Try,
            ' it cannot be caught by the Catch above, which would otherwise append "-1" after
            ' "OK".
            Response.End()
            Return
        End If

        Response.Write("-1")
        Response.End()

    End Sub

    '上传的文件读入数组，没有文件时为 DBNull
    Private Function ReadFile(ByVal myFile As HttpPostedFile) As Object
        ' Request.Files gives Nothing when the form has no field of that name.
        If myFile Is Nothing Then
            Return DBNull.Value
        End If
        ' A file of length 0 gives New Byte(-1), an empty array, which is stored as empty binary
        ' rather than NULL. ShiJuan's InsertDoc skips such arrays.
        Dim myData As Byte() = New Byte(myFile.ContentLength - 1) {}
        Dim st As Stream = myFile.InputStream
        st.Read(myData, 0, myFile.ContentLength)
        Return myData
    End Function

End Class
