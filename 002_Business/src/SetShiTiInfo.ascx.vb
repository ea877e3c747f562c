' Lets a user view and edit the settings kept in App_Data/shitiInfo.xml: four fanwei entries with
' name and title, the nandu level and title, and the tixing type list with its title. The first
' request fills the editors from the file. Each save button reopens the file, rewrites only its
' own section, saves, and shows an alert. Type list edits stay in the list box until the tixing
' save button rewrites every type node.
Imports DevExpress.Web.ASPxEditors
Imports Winthusiasm.HtmlEditor
Imports System.Web.UI
Imports System.Xml
Partial Class Control_SetShiTiInfo
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Loads only on the first request, so postbacks do not overwrite what the user typed or
        ' added to the list.
        If Not Page.IsPostBack Then
            Dim obj As XmlControl = New XmlControl(MapPath("~//App_Data//shitiInfo.xml"))
            Dim dv As DataView
            Dim rows As DataRowCollection
            dv = obj.GetData("nodes//fanweis")
            rows = dv.Table.Rows
            ' Reads the first three entries and the fourth name by row position, so the file needs
            ' at least four fanwei rows or this throws. The fourth title is read by its id
            ' attribute instead.
            ASPxTextBox_fanwei1.Text = rows(0).Item("name").ToString
            ASPxTextBox_fanwei1_title.Text = rows(0).Item("title").ToString
            ASPxTextBox_fanwei2.Text = rows(1).Item("name").ToString
            ASPxTextBox_fanwei2_title.Text = rows(1).Item("title").ToString
            ASPxTextBox_fanwei3.Text = rows(2).Item("name").ToString
            ASPxTextBox_fanwei3_title.Text = rows(2).Item("title").ToString
            ASPxTextBox_fanwei4.Text = rows(3).Item("name").ToString
            ASPxTextBox_fanwei4_title.Text = obj.GetNodeInnerText("nodes/fanweis/fanwei[@id=""4""]/title")

            ASPxTextBox_nandu.Text = obj.GetNodeInnerText("nodes/nandu/level")
            ASPxMemo_nandu_title.Text = obj.GetNodeInnerText("nodes/nandu/title")

            dv = obj.GetData("nodes/tixings/types")
            rows = dv.Table.Rows
            ' Column 0 of each type row becomes one list item.
            For i As Int32 = 0 To rows.Count - 1
                ASPxListBox1.Items.Add(rows(i).Item(0).ToString)
            Next
            ASPxMemo_tixing_title.Text = obj.GetNodeInnerText("nodes/tixings/title")
        End If

    End Sub

    ''' <summary>
    ''' Saving addresses entries by id 1 to 4, while loading used row order. The two agree only if
    ''' the file lists the fanwei entries in id order.
    ''' </summary>
    Protected Sub Button_SaveFanWeiInfo_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim obj As XmlControl = New XmlControl(MapPath("~//App_Data//shitiInfo.xml"))
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""1""]/name", ASPxTextBox_fanwei1.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""1""]/title", ASPxTextBox_fanwei1_title.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""2""]/name", ASPxTextBox_fanwei2.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""2""]/title", ASPxTextBox_fanwei2_title.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""3""]/name", ASPxTextBox_fanwei3.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""3""]/title", ASPxTextBox_fanwei3_title.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""4""]/name", ASPxTextBox_fanwei4.Text)
        obj.SetNodeInnerText("nodes/fanweis/fanwei[@id=""4""]/title", ASPxTextBox_fanwei4_title.Text)
        obj.Save()
        Page.ClientScript.RegisterStartupScript(Me.GetType, "ok", "<script>alert('保存成功！');</script>")
    End Sub
    Protected Sub Button_SaveNanDu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim obj As XmlControl = New XmlControl(MapPath("~//App_Data//shitiInfo.xml"))
        obj.SetNodeInnerText("nodes/nandu/level", ASPxTextBox_nandu.Text)
        obj.SetNodeInnerText("nodes/nandu/title", ASPxMemo_nandu_title.Text)
        obj.Save()
        Page.ClientScript.RegisterStartupScript(Me.GetType, "ok", "<script>alert('保存成功！');</script>")
    End Sub
    ''' <summary>
    ''' Adds only to the list box, and nothing reaches the file until Button_tixing_save_Click.
    ''' Empty input is ignored, and duplicates are not checked.
    ''' </summary>
    Protected Sub Button_tixing_add_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim val As String = ASPxTextBox_tixing.Text
        If val Is Nothing OrElse val = "" Then
            Exit Sub
        Else
            ASPxListBox1.Items.Add(val)
        End If
    End Sub
    Protected Sub Button_tixing_del_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim index As Int32
        ' SelectedIndex is -1 when nothing is selected, and the check below skips that case.
        index = ASPxListBox1.SelectedIndex
        If index < 0 Then
            Exit Sub
        Else
            ASPxListBox1.Items.RemoveAt(index)
        End If
    End Sub
    Protected Sub Button_tixing_save_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim num As Int32 = ASPxListBox1.Items.Count

        Dim obj As XmlControl = New XmlControl(MapPath("~//App_Data//shitiInfo.xml"))
        ' Clears all type nodes first, so the file ends up holding exactly the list box items in
        ' list order. For example, list [A, B] over file types [A, C, D] leaves [A, B].
        obj.DeleteSubNodes("nodes/tixings/types/type")
        For i As Int32 = 0 To num - 1
            obj.InsertElement("nodes/tixings/types", "type", ASPxListBox1.Items(i).Text)
        Next
        obj.SetNodeInnerText("nodes/tixings/title", ASPxMemo_tixing_title.Text)
        obj.Save()
        Page.ClientScript.RegisterStartupScript(Me.GetType, "ok", "<script>alert('保存成功！');</script>")
    End Sub
End Class
