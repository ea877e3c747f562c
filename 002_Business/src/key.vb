Imports System.Security.Cryptography
Imports System.Text

Namespace shiti

    ''' <summary>
    ''' 注册码检查。用户码由机器名和网站目录算出；注册码只有在它的 SHA-256 摘要与用户码相同时才算对。
    ''' 摘要不能反推，所以这里只核对，不产生注册码。
    ''' </summary>
    Public Class key

        ''' <summary>
        ''' 本机本站的用户码，形如 XXXXX-XXXXX-XXXXX-XXXXX。
        ''' </summary>
        Public Function getUserCode() As String
            ' The code depends on the machine name and the site's base directory, so moving the
            ' site to another folder or host gives a different user code.
            Return Digest(Environment.MachineName & "|" & AppDomain.CurrentDomain.BaseDirectory)
        End Function

        ''' <summary>
        ''' 空的注册码不对。
        ''' </summary>
        Public Function bIsRightCode(ByVal code As String) As Boolean
            ' AndAlso stops before Trim when code is null or empty. The "key|" prefix keeps the
            ' digest input distinct from the user-code input, and trimming and uppercasing accept
            ' the same key in any case or with spaces around it.
            Return Not String.IsNullOrEmpty(code) AndAlso Digest("key|" & code.Trim().ToUpperInvariant()) = getUserCode()
        End Function

        ' SHA-256 的前 10 个字节，写成 4 组 5 位十六进制。
        Private Shared Function Digest(ByVal text As String) As String
            ' BitConverter gives 10 bytes as "AB-CD-…"; removing the dashes leaves 20 uppercase
            ' hex characters.
            Dim s As String = BitConverter.ToString(SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(text)), 0, 10).Replace("-", "")
            ' For example, "0123456789ABCDEF0123" becomes "01234-56789-ABCDE-F0123".
            Return String.Join("-", s.Substring(0, 5), s.Substring(5, 5), s.Substring(10, 5), s.Substring(15, 5))
        End Function

    End Class

End Namespace
