''' <summary>
''' 试题的范围、题型和难度设置，读自 ~/App_Data/shitiInfo.xml。
''' </summary>
Public Module ShiTiInfo

    Private Function Info(ByVal page As Page) As XmlControl
        Return New XmlControl(page.MapPath("~/App_Data/shitiInfo.xml"))
    End Function

    ''' <summary>
    ''' key 为 "范围1" 到 "范围4"。
    ''' </summary>
    Public Function GetGroupName(ByVal page As Page, ByVal key As String) As String
        Return Info(page).GetNodeInnerText("nodes/fanweis/fanwei[@id=""" & key.Substring(2) & """]/name")
    End Function

    ''' <summary>
    ''' key 为 "范围1" 到 "范围4"、"题型" 或 "难度"。
    ''' </summary>
    Public Function GetGroupTitle(ByVal page As Page, ByVal key As String) As String
        Select Case key
            Case "题型" : Return Info(page).GetNodeInnerText("nodes/tixings/title")
            Case "难度" : Return Info(page).GetNodeInnerText("nodes/nandu/title")
        End Select
        Return Info(page).GetNodeInnerText("nodes/fanweis/fanwei[@id=""" & key.Substring(2) & """]/title")
    End Function

    ''' <summary>
    ''' 各题型，每行第一列是题型名。
    ''' </summary>
    Public Function GetTiXingView(ByVal page As Page) As DataView
        Return Info(page).GetData("nodes/tixings/types")
    End Function

    ''' <summary>
    ''' 难度的级数。
    ''' </summary>
    Public Function GetNanDuLevel(ByVal page As Page) As Integer
        Return CInt(Info(page).GetNodeInnerText("nodes/nandu/level"))
    End Function

End Module
