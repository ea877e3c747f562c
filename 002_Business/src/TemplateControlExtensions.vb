Imports System.Runtime.CompilerServices

''' <summary>
''' Mono's TemplateControl has no TestDeviceFilter, which the compiled pages call; this gives it
''' the same meaning: whether the requesting browser matches the device filter.
''' </summary>
Public Module TemplateControlExtensions
    <Extension()>
    Public Function TestDeviceFilter(ByVal control As TemplateControl, ByVal filterName As String) As Boolean
        Return control.Page.Request.Browser.IsBrowser(filterName)
    End Function
End Module
