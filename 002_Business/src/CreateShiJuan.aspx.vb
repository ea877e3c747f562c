Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web
Imports DevExpress.Web.ASPxEditors

Imports Winthusiasm.HtmlEditor

Partial Public Class CreateShiJuan
    Inherits System.Web.UI.Page

    Public Property rows As Integer


    ''' <summary>
    ''' Each request first runs the trial-limit checks: a stored serial string that is empty or
    ''' fails the key check leaves the page unregistered, and an unregistered page redirects to the
    ''' message page when three or more members are online or the use date has run out. A registered
    ''' serial skips both checks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _key As shiti.key = New shiti.key()
        Dim strSn As String = SN.GetDbSn
        Dim _bRigsterSystem As Boolean = False
        If String.IsNullOrEmpty(strSn) Then
            _bRigsterSystem = False
        ElseIf _key.bIsRightCode(strSn) Then
            _bRigsterSystem = True
        End If
        If _bRigsterSystem = False Then
            ' Response.Redirect with one argument ends the response, so the rest of Page_Load does
            ' not run for a blocked trial user. For example, at three users online the first
            ' redirect fires, and at two the date check runs.
            If Membership.GetNumberOfUsersOnline() >= 3 Then
                Response.Redirect("~/message.aspx?title=试用软件限制&errormsg=由于使用的是试用版，在线用户数不能超过3人！请注册本软件，以取得无限制的用户使用！")
            Else


                Dim strPath As String = MapPath("~/index.aspx")

                If Not SysInfo.CanUseDate(strPath) Then

                    Response.Redirect("~/message.aspx?title=试用软件限制&errormsg=由于使用的是试用版，使用期限已到！请注册本软件！")

                End If
            End If
        End If


        ' The table is built only on postbacks. Its editors are created in code and are not kept
        ' between requests, so they must be rebuilt on each postback before the finish handler
        ' reads their posted values.
        If IsPostBack Then
            SetPage2Table()
        Else


            ' On the first request the question id list from the query or form is saved in the
            ' hidden field, and later postbacks read it from there. A missing list becomes "0", so
            ' the field is never empty after a normal first load.
            Dim strList As String = Request("idlist")

            If String.IsNullOrEmpty(strList) Then
                strList = "0"
            End If

            Me.HiddenField_idList.Value = strList
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Table1 as one header row plus one row per item in ASPxListBox1. Each row holds six
    ''' editors whose cell positions GetShiTiInfoTable depends on, so changing the column order here
    ''' means changing it there too.
    ''' </summary>
    Private Sub SetPage2Table()

        If Me.Table1.Rows.Count > 0 Then
            Table1.Rows.Clear()
        End If


        Table1.BorderWidth = 1


        Dim strList As String = Me.HiddenField_idList.Value
        Dim row As TableRow

        ' An empty id list gives a single message row and no data rows, so GetShiTiInfoTable would
        ' then return a table with no rows.
        If String.IsNullOrEmpty(strList) Then
            row = New TableRow
            row.Cells.Add(New TableCell())
            row.Cells(0).Text = "查询参数出错，没有选择的试题列表！"
            Me.Table1.Rows.Add(row)
            Return
        End If



        Dim shiTiData As New ShiTiClass


        'this is Title 
        row = New TableRow
        ' The header cells use plain Text, while data rows hold controls and leave Text empty.
        ' GetShiTiInfoTable uses this difference to skip the header by matching cell 0's text.
        For i As Integer = 0 To 5
            row.Cells.Add(New TableCell())
        Next
        row.Cells(0).Text = "试题类型"
        row.Cells(1).Text = "试题总数"
        row.Cells(2).Text = "选择方式"
        row.Cells(3).Text = "选择数"
        row.Cells(4).Text = "分数标注文本"
        row.Cells(5).Text = "题卡格式"
        Me.Table1.Rows.Add(row)

        Dim strTiXing As String = String.Empty
        Dim count As Integer = 0
        For i As Integer = 0 To ASPxListBox1.Items.Count - 1

            row = New TableRow
            For i1 As Integer = 0 To 5
                row.Cells.Add(New TableCell())
            Next


            strTiXing = ASPxListBox1.Items(i).Text.TrimEnd
            ' The count is looked up with the untrimmed item text, while the trimmed text is the
            ' one shown and matched against the card-format list.
            count = shiTiData.GetShiTiCount(ASPxListBox1.Items(i).Text, strList)

            row.Cells(0).Controls.Add(CreateTextBox(strTiXing, False, 50))
            row.Cells(1).Controls.Add(CreateTextBox(count, False, 50))
            row.Cells(2).Controls.Add(CreateSelectTypeComboBox())
            row.Cells(3).Controls.Add(CreateCountTextBox(count))
            row.Cells(4).Controls.Add(CreateTextBox("总 XX 分，第小题 XX 分", True, 100))
            row.Cells(5).Controls.Add(CreateTiXingKaComboBox(ASPxListBox1.Items(i).Text.TrimEnd))

            Me.Table1.Rows.Add(row)

        Next

        ' The data object is closed only after the loop, so a failure inside the loop skips this
        ' call.
        shiTiData.Close()

    End Sub


    Private Function CreateTextBox(ByVal value As Object, ByVal enabled As Boolean, ByVal width As Integer) As ASPxEditors.ASPxTextBox
        Dim textBox As ASPxEditors.ASPxTextBox = New ASPxEditors.ASPxTextBox()

        textBox.Width = width
        textBox.Value = value
        ' value.ToString is called directly, so a Nothing value raises an exception. Integer
        ' counts are boxed and shown as digits.
        textBox.Text = value.ToString
        textBox.Enabled = enabled
        Return textBox
    End Function

    Private Function CreateCountTextBox(ByVal count As Integer) As ASPxEditors.ASPxTextBox
        Dim textBox As ASPxEditors.ASPxTextBox = New ASPxEditors.ASPxTextBox()

        textBox.Width = 50
        textBox.Value = count
        textBox.Text = count.ToString
        textBox.ErrorText = "只能输入数字！"

        Return textBox
    End Function


    Private Function CreateSelectTypeComboBox() As ASPxEditors.ASPxComboBox

        Dim combo As ASPxEditors.ASPxComboBox = New ASPxEditors.ASPxComboBox

        combo.Items.Add("全部选择", "全部选择")
        combo.Items.Add("随机选择", " 随机选择")
        combo.Width = 80
        combo.SelectedIndex = 0

        Return combo

    End Function


    Private Function CreateTiXingKaComboBox(ByVal tiXing As String) As ASPxComboBox


        Dim Combo As ASPxComboBox = New ASPxComboBox


        Combo.Items.Add("选择题", "选择题")
        Combo.Items.Add("填空题", "填空题")
        Combo.Items.Add("判断题", "判断题")
        Combo.Items.Add("计算题", "计算题")
        Combo.Items.Add("简答题", "简答题")
        Combo.Items.Add("作文题", "作文题")
        Combo.Items.Add("其它", "其它")
        Combo.Width = 80

        ' Index 6 is "其它", the last item, and it is the fallback when no item text equals the
        ' question type. For example, "判断题" matches at index 2, while an unlisted type selects
        ' index 6.
        Dim index As Integer = 6
        For i As Integer = 0 To Combo.Items.Count - 1
            If Combo.Items(i).Text = tiXing Then
                index = i
                Exit For
            End If

        Next

        Combo.SelectedIndex = index

        Return Combo
    End Function


    Private Function GetTextBoxValue(ByVal box As Control) As Object
        ' CType throws InvalidCastException if the control in the cell is not an ASPxTextBox, so
        ' the cell layout built in SetPage2Table must match.
        Return CType(box, ASPxEditors.ASPxTextBox).Value
    End Function

    Private Function GetComboBoxValue(ByVal combo As Control) As Object
        Return CType(combo, ASPxComboBox).Value

    End Function


    ''' <summary>
    ''' Reads the posted editor values back out of Table1 into a DataTable for the paper generator.
    ''' Cells 0, 1, 3, 4 and 5 map to type, total, chosen count, label text and card type, and cell
    ''' 2 is not read.
    ''' </summary>
    Private Function GetShiTiInfoTable() As DataTable
        Dim table As New DataTable()

        table.Columns.Add("题型")
        ' Only the total column is typed Integer, so the boxed count from cell 1 fits it. The
        ' other columns hold whatever the editors return.
        table.Columns.Add("试题数", GetType(Integer))
        table.Columns.Add("选择数")
        table.Columns.Add("题卡类型")
        table.Columns.Add("标注文本")
        Dim row As DataRow = Nothing

        For Each tRow As TableRow In Me.Table1.Rows
            If tRow.Cells(0).Text = "试题类型" Then
                Continue For
            End If
            row = table.NewRow
            row("题型") = GetTextBoxValue(tRow.Cells(0).Controls(0))
            row("试题数") = GetTextBoxValue(tRow.Cells(1).Controls(0))
            row("选择数") = GetTextBoxValue(tRow.Cells(3).Controls(0))
            row("标注文本") = GetTextBoxValue(tRow.Cells(4).Controls(0))
            row("题卡类型") = GetComboBoxValue(tRow.Cells(5).Controls(0))
            table.Rows.Add(row)
        Next

        Return table
    End Function


    Protected Sub Wizard1_FinishButtonClick(ByVal sender As Object, ByVal e As WizardNavigationEventArgs)

        Dim user As MembershipUser = Membership.GetUser

        ' Without a signed-in member, a startup alert is registered and nothing is generated.
        If user Is Nothing Then
            Page.ClientScript.RegisterStartupScript(Me.GetType, "logion", "<script>alert('登录超时，请重新登录！');</script>")
            Return
        End If

        Dim makeClass As New ShiJuan.ShiJuan

        makeClass.infoTb = GetShiTiInfoTable()
        makeClass.bMakeDaAn = ASPxCheckBox_DaAn.Checked
        makeClass.bMakeShiJuan = ASPxCheckBox_ShiJuan.Checked
        makeClass.bMakeTiXingKa = ASPxCheckBox_DaTiCa.Checked
        ' The template path is built from the selected template name plus ".dot" under WordNormal.
        makeClass.docNormalFile = Server.MapPath("WordNormal/" & ASPxComboBox_ShiJuanNormal.Value & ".dot")

        '主列表风格
        makeClass.mainListStyle = Me.ASPxRadioButtonList_Main.SelectedIndex + 1

        '试卷根目录
        makeClass.makeShiJuanPath = Server.MapPath("ShiJuan/")
        makeClass.selectShiTiIdList = Me.HiddenField_idList.Value

        makeClass.strShiTiTbName = "shiti"
        makeClass.strSubTitle = Me.ASPxTextBox_SubTitle.Text
        makeClass.strTitle = Me.ASPxTextBox_Title.Text
        makeClass.subListStyle = Me.ASPxRadioButtonList_Sub.SelectedIndex + 1

        Dim bMake As Boolean = False

        ' Application.Lock serializes paper generation across all requests, so only one
        ' MakeShiJuan call runs at a time.
        Application.Lock()
        bMake = makeClass.MakeShiJuan
        Application.UnLock()

        If bMake = True Then
            Dim strHref As String = makeClass.strShiJuanFileName

            ' An empty file name is treated as no result, and the page stays as it was.
            If Not strHref = String.Empty Then

                ' On success the panel's contents are replaced with a centred one-row table: an
                ' icon, a success message, and a link under ShiJuan/ that points at the generated
                ' file.
                ASPxRoundPanel4.Controls.Clear()
                ASPxRoundPanel4.Height = 100


                Dim link As New System.Web.UI.WebControls.HyperLink()
                link.Text = "单击此处下载（或右键‘目标另存为’）"
                link.NavigateUrl = "ShiJuan/" & strHref

                Dim img As New System.Web.UI.WebControls.Image
                img.ImageUrl = "~/img/alert.png"

                Dim table As New System.Web.UI.WebControls.Table


                Dim row As New System.Web.UI.WebControls.TableRow()


                For i As Integer = 0 To 2
                    row.Cells.Add(New System.Web.UI.WebControls.TableCell())
                Next

                row.Cells(0).Controls.Add(img)
                row.Cells(1).Text = "生成成功"
                row.Cells(2).Controls.Add(link)


                table.Rows.Add(row)

                table.Height = 250
                table.Width = 380
                table.HorizontalAlign = WebControls.HorizontalAlign.Center

                ASPxRoundPanel4.HorizontalAlign = WebControls.HorizontalAlign.Center

                ASPxRoundPanel4.Controls.Add(table)

                ' Setting the finish buttons' sizes to zero hides them in practice, so the same
                ' wizard step is not finished again from this page.
                Me.Wizard1.FinishCompleteButtonStyle.Height = 0
                Me.Wizard1.FinishCompleteButtonStyle.Width = 0

                Me.Wizard1.FinishPreviousButtonStyle.Width = 0
                Me.Wizard1.FinishPreviousButtonStyle.Height = 0


                ' The member's paper count is raised only after a successful generation with a
                ' non-empty file name.
                Business.UserInfoClass.AddShiJuanCount(Membership.GetUser.UserName)

            End If

        End If

    End Sub

    Protected Sub Wizard1_NextButtonClick(ByVal sender As Object, ByVal e As WizardNavigationEventArgs)

    End Sub
End Class
