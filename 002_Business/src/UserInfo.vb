' Holds one user's contact details and four activity counts, and renders them as an HTML table
' fragment for a web page. Callers fill the object through its read-write properties, then call
' ToString to get the markup. Nothing is validated on set, so whatever was stored is what gets
' rendered. Each string field passes through HttpUtility.HtmlEncode on output, and the homepage
' link also goes through HomepageHref, which screens the URL scheme before the value is placed in
' an href attribute.
Imports System.Web

Public Class UserInfo
    Private _Name As String
    Private _Sex As String
    Private _ZhiWu As String
    Private _Qq As String
    Private _Tel As String
    Private _Email As String
    ''' <summary>
    ''' The four counts start at zero and are printed with Integer.ToString, so they need no HTML
    ''' encoding. A negative value stored by a caller is printed as is.
    ''' </summary>
    Private _ShitiCount As Integer
    Private _ShiJuanCount As Integer
    Private _UploadFilesCount As Integer
    Private _DownloadFilesCount As Integer
    Private _Web As String

    ''' <summary>
    ''' Like every property here, this is a plain get/set pair with no checks: Nothing, empty
    ''' strings and negative counts are all accepted and later rendered unchanged apart from
    ''' encoding.
    ''' </summary>
    Public Property DownloadFilesCount() As Integer
        Get
            Return _DownloadFilesCount
        End Get
        Set(ByVal value As Integer)
            _DownloadFilesCount = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Qq() As String
        Get
            Return _Qq
        End Get
        Set(ByVal value As String)
            _Qq = value
        End Set
    End Property

    Public Property Sex() As String
        Get
            Return _Sex
        End Get
        Set(ByVal value As String)
            _Sex = value
        End Set
    End Property

    Public Property ShiJuanCount() As Integer
        Get
            Return _ShiJuanCount
        End Get
        Set(ByVal value As Integer)
            _ShiJuanCount = value
        End Set
    End Property

    Public Property ShitiCount() As Integer
        Get
            Return _ShitiCount
        End Get
        Set(ByVal value As Integer)
            _ShitiCount = value
        End Set
    End Property

    Public Property Tel() As String
        Get
            Return _Tel
        End Get
        Set(ByVal value As String)
            _Tel = value
        End Set
    End Property

    Public Property UploadFilesCount() As Integer
        Get
            Return _UploadFilesCount
        End Get
        Set(ByVal value As Integer)
            _UploadFilesCount = value
        End Set
    End Property

    Public Property ZhiWu() As String
        Get
            Return _ZhiWu
        End Get
        Set(ByVal value As String)
            _ZhiWu = value
        End Set
    End Property
    ''' <summary>
    ''' Stored untrimmed. ToString shows this raw value, encoded, as the link text, while the href
    ''' uses the trimmed, scheme-checked form from HomepageHref.
    ''' </summary>
    Public Property Web() As String
        Get
            Return _Web
        End Get
        Set(ByVal value As String)
            _Web = value
        End Set
    End Property

    ''' <summary>
    ''' Produces five rows with two label/value pairs each, in this order: name and sex, ZhiWu and
    ''' phone, homepage and Qq, then the four counts. The result starts with a CRLF and is only a
    ''' table element, not a page. A string field left as Nothing yields an empty cell, because
    ''' HtmlEncode returns Nothing for it and the &amp; operator treats Nothing as an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "" & vbCr & vbLf & _
  "    <table border='1' bordercolor='lightgrey' cellpadding='2' cellspacing='2' width='100%'>" & vbCr & vbLf & _
  "                                <tr>" & vbCr & vbLf & _
  "                                    <td align='left' width='100'>" & vbCr & vbLf & _
  "                                        姓名： &nbsp;&nbsp;" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                    <td align='left'>" & HttpUtility.HtmlEncode(_Name) & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                    <td align='left' width='100'>" & vbCr & vbLf & _
  "                                        性别：</td>" & vbCr & vbLf & _
  "                                    <td align='left'>" & HttpUtility.HtmlEncode(_Sex) & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                </tr>" & vbCr & vbLf & _
  "                                <tr>" & vbCr & vbLf & _
  "                                    <td align='left' width='100'>" & vbCr & vbLf & _
  "                                        职务：</td>" & vbCr & vbLf & _
  "                                    <td align='left'>" & HttpUtility.HtmlEncode(_ZhiWu) & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                    <td align='left' width='100'>" & vbCr & vbLf & _
  "                                        电话：</td>" & vbCr & vbLf & _
  "                                    <td align='left'>" & HttpUtility.HtmlEncode(_Tel) & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                </tr>" & vbCr & vbLf & _
  "                                <tr>" & vbCr & vbLf & _
  "                                    <td align='left' width='100' style='height: 27px'>" & vbCr & vbLf & _
  "                                        主页：</td>" & vbCr & vbLf & _
  "                                    <td align='left' style='height: 27px'><a href='" & HomepageHref(Web) & "' target='_blank'>" & HttpUtility.HtmlEncode(Web) & "</a>" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                    <td align='left' width='100' style='height: 27px'>" & vbCr & vbLf & _
  "                                        Q Q：</td>" & vbCr & vbLf & _
  "                                    <td align='left' style='height: 27px'>" & HttpUtility.HtmlEncode(_Qq) & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                </tr>" & vbCr & vbLf & _
  "                                <tr>" & vbCr & vbLf & _
  "                                    <td align='left' width='100'>" & vbCr & vbLf & _
  "                                        添加试题数：</td>" & vbCr & vbLf & _
  "                                    <td align='left'>" & _ShitiCount.ToString() & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                    <td align='left' width='100'>" & vbCr & vbLf & _
  "                                        生成试卷数：</td>" & vbCr & vbLf & _
  "                                    <td align='left'>" & _ShiJuanCount.ToString() & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                </tr>" & vbCr & vbLf & _
  "                                <tr>" & vbCr & vbLf & _
  "                                    <td align='left' style='height: 25px' width='100'>" & vbCr & vbLf & _
  "                                        上传文件数：</td>" & vbCr & vbLf & _
  "                                    <td align='left' style='height: 25px'>" & _UploadFilesCount.ToString() & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                    <td align='left' style='height: 25px' width='100'>" & vbCr & vbLf & _
  "                                        下载文件件：</td>" & vbCr & vbLf & _
  "                                    <td align='left' style='height: 25px'>" & _DownloadFilesCount.ToString() & "" & vbCr & vbLf & _
  "                                    </td>" & vbCr & vbLf & _
  "                                </tr>" & vbCr & vbLf & _
  "                            </table>"
    End Function

    ''' <summary>
    ''' Returns the value for the homepage link's href. Nothing input gives an empty string, and so
    ''' does any explicit scheme other than http or https, leaving the link pointing nowhere.
    ''' </summary>
    Private Shared Function HomepageHref(ByVal url As String) As String
        If url Is Nothing Then Return String.Empty
        ' Trimming first means leading spaces cannot hide a scheme from the check below.
        Dim value As String = url.Trim()
        ' Only a colon that comes before any slash, backslash, question mark or hash counts as
        ' ending a scheme. For "javascript:x" the first hit is ':' at index 10, so "javascript" is
        ' checked and rejected. For "/a:b" the first hit is '/' at index 0, so the value is kept
        ' as relative.
        Dim schemeEnd As Integer = value.IndexOfAny(New Char() {":"c, "/"c, "\"c, "?"c, "#"c})
        ' With no delimiter at all, as in a bare host name, schemeEnd is -1 and the value passes
        ' as a relative reference. A host with a port but no scheme, such as "host:8080", is
        ' rejected, since "host" is taken as its scheme.
        If schemeEnd >= 0 AndAlso value.Chars(schemeEnd) = ":"c Then
            Dim scheme As String = value.Substring(0, schemeEnd)
            ' The comparison is ordinal and case-insensitive, so "HTTP" and "Https" both pass.
            If Not (String.Equals(scheme, "http", StringComparison.OrdinalIgnoreCase) OrElse _
                    String.Equals(scheme, "https", StringComparison.OrdinalIgnoreCase)) Then
                Return String.Empty
            End If
        End If
        ' The href attribute is quoted with single quotes, and HtmlEncode leaves apostrophes as
        ' they are on this framework. Each ' is therefore written as &#39;, so a quote in the
        ' value cannot end the attribute early.
        Return HttpUtility.HtmlEncode(value).Replace("'", "&#39;")
    End Function
End Class
