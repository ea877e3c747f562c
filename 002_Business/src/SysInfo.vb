Imports System.IO

Public Module SysInfo

    ''' <summary>
    ''' 试用期为 30 天，从 path 所指文件（网站的 index.aspx）的修改日期算起；文件不在时按已过期算。
    ''' </summary>
    Public Function CanUseDate(ByVal path As String) As Boolean
        Return DateTime.Now < File.GetLastWriteTime(path).AddDays(30)
    End Function

End Module
