Imports System.Web.UI.Page
Imports System.IO
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports IO = System.IO
Imports DevExpress.Web.ASPxGridView
Imports DevExpress.Web.ASPxEditors
Imports Business.UserInfoClass
Imports Business.Files
Imports System.Web.Profile
Imports System.Web.Security

''' <summary>
''' Streams a stored file to the browser as an attachment, chosen by the id request value, after
''' incrementing download counters for the user and the file.
''' </summary>
Public Class user_DownLoadFiles
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' No id means no output at all: the page returns before any counter or header is touched.
        If String.IsNullOrEmpty(Request("id")) Then
            Exit Sub
        End If
        Dim fileId As String = Request("id")
        Dim fname As String = GetFileName(fileId)
        ' An id whose name lookup comes back empty is treated as unknown and also produces
        ' nothing.
        If String.IsNullOrEmpty(fname) Then

            Exit Sub
        End If
        ' Both counters are incremented before the bytes are fetched, so a download is counted
        ' even if GetFile or the write later fails.
        AddDownLoadFileCount(Membership.GetUser.UserName)

        AddFileDownLoadCount(fileId)

        Dim file As Byte() = GetFile(fileId)

        ' Clears buffered output so the response body holds only the file bytes.
        Response.Clear()

        ' UrlEncode keeps the header value to safe characters, and a space becomes '+', so "a
        ' b.doc" is offered as "a+b.doc".
        Response.AddHeader("Content-Disposition", "attachment; filename=" & System.Web.HttpUtility.UrlEncode(fname.TrimEnd))
        Response.AddHeader("Content-Length", file.Length.ToString())

        ' Every value GetContentType returns ends with a space, which Trim removes here.
        Response.ContentType = GetContentType(fname).Trim()
        Response.BinaryWrite(file)
        ' End stops the page pipeline so no page markup follows the binary data.
        Response.End()
    End Sub
    Private Function GetContentType(ByVal filename As String) As String
        filename = filename.TrimEnd()
        ' A name without a dot is taken whole and matches none of the extensions below.
        Dim extension As String = filename.Substring(Math.Max(filename.LastIndexOf("."), 0))
        ' Lower-casing and the added space make the key match the case labels, each of which ends
        ' in a space: "Report.DOC" becomes ".doc " and maps to "application/msword ". Unknown
        ' extensions fall through to octet-stream.
        extension = extension.Trim.ToLower() & " "
        Select Case extension

            Case ".asf "
                Return "video/x-ms-asf "

            Case ".avi "
                Return "video/avi "
            Case ".doc "
                Return "application/msword "

            Case ".zip "
                Return "application/zip "

            Case ".xls "
                Return "application/vnd.ms-excel "


            Case ".gif "
                Return "image/gif "

            Case ".jpg "
                Return "image/jpeg "
            Case ".jpeg "
                Return "image/jpeg "

            Case ".wav "
                Return "audio/wav "

            Case ".mp3 "
                Return "audio/mpeg3 "

            Case ".mpg "
                Return "video/mpeg "

            Case ".mepg "
                Return "video/mpeg "

            Case ".rtf "
                Return "application/rtf "

            Case ".html "
                Return "text/html "

            Case ".htm "
                Return "text/html "

            Case ".txt "
                Return "text/plain "

            Case Else

                Return "application/octet-stream "

        End Select


    End Function
End Class
