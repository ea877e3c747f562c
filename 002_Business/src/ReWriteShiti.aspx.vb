Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO


Partial Public Class user_ReWriteShiti
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Stores the first uploaded file into column 问题 or 答案 of the shiti row with the given ID, and
    ''' stamps 修改日期 with the current time. It writes "ok" once a file is present and adds "OK" after
    ''' the update, giving "okOK". With no file it writes "-1".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Response.Clear()

        Dim strID As String = Request.Params("ID")
        ' Only flage "ask" selects 问题. Anything else, including a missing flage, selects 答案. This
        ' is the reverse of GetDoc's default.
        Dim flage As String = Server.UrlDecode(Request("flage"))


        If Request.Files.Count > 0 Then

            Response.Write("ok")
            Dim myFile As HttpPostedFile = Request.Files(0)

            '文件长度，0表示没有上传文件
            Dim nFileLen As Integer = myFile.ContentLength

            '上传的文件保存到该数组 
            Dim myData As Byte() = New Byte(nFileLen - 1) {}

            ' A zero-length upload gives nFileLen = 0 and an upper bound of -1, so an empty array
            ' is stored.
            Dim st As Stream = myFile.InputStream
            st.Read(myData, 0, nFileLen)

            Try
                Dim conntStr = ConfigurationManager.ConnectionStrings("ShiTiConnectionString").ConnectionString
                Dim updateConn As New SqlConnection(conntStr)
                updateConn.Open()


                ' A missing or empty ID skips the update, yet the response still carries the "ok"
                ' written above.
                If strID IsNot Nothing AndAlso strID <> "" Then
                    Dim strUpdate As String = String.Format("update shiti Set {0}= @FImage,[修改日期] = @RewriteDate where ID = @ID", If(flage = "ask", "问题", "答案"))
                    Dim sqlcm As New SqlCommand(strUpdate, updateConn)


                    sqlcm.Parameters.Add("@FImage", SqlDbType.Image)
                    sqlcm.Parameters.Add("@RewriteDate", SqlDbType.DateTime)

                    sqlcm.Parameters("@FImage").Value = myData
                    sqlcm.Parameters("@RewriteDate").Value = Date.Now
                    sqlcm.Parameters.AddWithValue("@ID", strID)

                    sqlcm.ExecuteNonQuery()
                    Response.Write("OK")

                End If

                updateConn.Close()


            Catch ex As Exception
                Throw ex
            End Try

            Response.End()
            Return

        End If

        ' Reached only when the request carried no file.
        Response.Write("-1")
        Response.End()


    End Sub
End Class
