Imports System.Xml

''' <summary>
''' 读写一个 XML 文件：按 XPath 取数据、取值、改值、删节点、加元素，Save 写回原文件。
''' </summary>
Public Class XmlControl

    Private ReadOnly fileName As String
    ''' <summary>
    ''' The file is loaded once in the constructor, and every later read or edit works on this
    ''' in-memory copy until Save writes it out.
    ''' </summary>
    Private ReadOnly doc As New XmlDocument()

    Public Sub New(ByVal fileName As String)
        Me.fileName = fileName
        doc.Load(fileName)
    End Sub

    ''' <summary>
    ''' xpath 所指节点的每个子元素成一行：属性和子元素各成一列；没有子元素的，它自己的文本成一列。
    ''' </summary>
    Public Function GetData(ByVal xpath As String) As DataView
        Dim table As New DataTable()
        For Each node As XmlNode In doc.SelectNodes(xpath & "/*")
            Dim cells As New List(Of XmlNode)(node.Attributes.Cast(Of XmlNode)())
            Dim children As XmlNodeList = node.SelectNodes("*")
            ' A leaf element becomes a column under its own tag name: for example, <item
            ' id="1">x</item> gives columns id and item holding "1" and "x". Columns are added as
            ' they first appear, so earlier rows that lack a later column hold DBNull there.
            If children.Count = 0 Then cells.Add(node) Else cells.AddRange(children.Cast(Of XmlNode)())
            For Each cell As XmlNode In cells
                If Not table.Columns.Contains(cell.Name) Then table.Columns.Add(cell.Name)
            Next
            Dim row As DataRow = table.NewRow()
            For Each cell As XmlNode In cells
                row(cell.Name) = cell.InnerText
            Next
            table.Rows.Add(row)
        Next
        Return table.DefaultView
    End Function

    Public Function GetNodeInnerText(ByVal xpath As String) As String
        ' The xpath must match a node; otherwise SelectSingleNode returns Nothing and reading
        ' InnerText throws.
        Return doc.SelectSingleNode(xpath).InnerText
    End Function

    Public Sub SetNodeInnerText(ByVal xpath As String, ByVal text As String)
        doc.SelectSingleNode(xpath).InnerText = text
    End Sub

    ''' <summary>
    ''' 删去 xpath 选中的所有节点。
    ''' </summary>
    Public Sub DeleteSubNodes(ByVal xpath As String)
        ' The matches are copied into a list before any is removed, so the loop walks a fixed set
        ' while the document changes.
        For Each node As XmlNode In doc.SelectNodes(xpath).Cast(Of XmlNode)().ToList()
            node.ParentNode.RemoveChild(node)
        Next
    End Sub

    ''' <summary>
    ''' 在 parentXpath 所指节点末尾加一个名为 name、文本为 text 的元素。
    ''' </summary>
    Public Sub InsertElement(ByVal parentXpath As String, ByVal name As String, ByVal text As String)
        Dim element As XmlElement = doc.CreateElement(name)
        element.InnerText = text
        doc.SelectSingleNode(parentXpath).AppendChild(element)
    End Sub

    Public Sub Save()
        ' This writes back to the same path the constructor loaded, replacing that file.
        doc.Save(fileName)
    End Sub

End Class
