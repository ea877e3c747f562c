Imports System.Web.UI.Page

Imports System.Data
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports IO = System.IO
Imports DevExpress.Web.ASPxGridView
Imports DevExpress.Web.ASPxEditors
Imports System.Diagnostics.Process

''' <summary>
''' Form page that gathers field values and two browser-side Word documents, which client script
''' posts to SaveDoc.aspx instead of using a server postback.
''' </summary>
Public Class user_ShiTiEdit
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected ScriptManager1 As System.Web.UI.ScriptManager
    Protected Button_Submit As System.Web.UI.WebControls.Button
    Protected Panel2 As System.Web.UI.WebControls.Panel
    Protected ASPxLabel_fanwei1 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxComboBox_fanwei1 As DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected ASPxLabel_fanwei1_title As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxLabel_fanwei2 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxComboBox_fanwei2 As DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected ASPxLabel_fanwei2_title As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxLabel_fanwei3 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxComboBox_fanwei3 As DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected ASPxLabel_fanwei3_title As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxLabel_fanwei4 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxComboBox_fanwei4 As DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected ASPxLabel_fanwei4_title As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected UpdatePanel1 As System.Web.UI.UpdatePanel
    Protected UpdateProgress1 As System.Web.UI.UpdateProgress
    Protected ASPxRoundPanel1 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
    Protected ASPxLabel5 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxComboBox_tixing As DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected ASPxLabel_tixing_title As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxLabel6 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxComboBox_nandu As DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected ASPxLabel_nandu_title As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxLabel7 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxTextBox_laiyuan As DevExpress.Web.ASPxEditors.ASPxTextBox
    Protected ASPxLabel8 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxMemo_zhishidian As DevExpress.Web.ASPxEditors.ASPxMemo
    Protected ASPxLabel9 As DevExpress.Web.ASPxEditors.ASPxLabel
    Protected ASPxMemo_miaoshu As DevExpress.Web.ASPxEditors.ASPxMemo
    Protected ASPxRoundPanel2 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
    Protected Panel1 As System.Web.UI.WebControls.Panel
    Protected Panel3 As System.Web.UI.WebControls.Panel
    Protected ASPxPageControl1 As DevExpress.Web.ASPxTabControl.ASPxPageControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The master page's tab control is set to index 2 on every request, postbacks included.
        Dim pageControl As DevExpress.Web.ASPxTabControl.ASPxPageControl = Master.FindControl("ASPxPageControl1")

        pageControl.ActiveTabIndex = 2
        If (Not Page.IsPostBack) Then
            ' Each range combo gets a label text and a title looked up by the same key that
            ' FreshComboBox later uses as a column name.
            ASPxLabel_fanwei1.Text = ShiTiInfo.GetGroupName(Page, "范围1")
            ASPxLabel_fanwei1_title.Text = ShiTiInfo.GetGroupTitle(Page, "范围1")

            ASPxLabel_fanwei2.Text = ShiTiInfo.GetGroupName(Page, "范围2")
            ASPxLabel_fanwei2_title.Text = ShiTiInfo.GetGroupTitle(Page, "范围2")

            ASPxLabel_fanwei3.Text = ShiTiInfo.GetGroupName(Page, "范围3")
            ASPxLabel_fanwei3_title.Text = ShiTiInfo.GetGroupTitle(Page, "范围3")

            ASPxLabel_fanwei4.Text = ShiTiInfo.GetGroupName(Page, "范围4")
            ASPxLabel_fanwei4_title.Text = ShiTiInfo.GetGroupTitle(Page, "范围4")

            ASPxLabel_tixing_title.Text = ShiTiInfo.GetGroupTitle(Page, "题型")

            ASPxLabel_nandu_title.Text = ShiTiInfo.GetGroupTitle(Page, "难度")

            ' The type combo lists the first column of each row of the returned view, in row
            ' order, and preselects the first entry when there is one.
            Dim t As DataTable = ShiTiInfo.GetTiXingView(Page).Table
            Dim i As Integer
            For i = 0 To t.Rows.Count - 1
                ASPxComboBox_tixing.Items.Add(t.Rows(i).Item(0).ToString)
            Next
            If t.Rows.Count > 0 Then
                ASPxComboBox_tixing.SelectedIndex = 0
            End If


            ' Difficulty choices run from 1 up to the returned level. A level of 3 yields "1",
            ' "2", "3", while 0 or less leaves the list empty with nothing selected.
            Dim nanduLevel As Integer = ShiTiInfo.GetNanDuLevel(Page)
            For i = 1 To nanduLevel
                ASPxComboBox_nandu.Items.Add(i.ToString)
            Next
            If nanduLevel > 0 Then
                ASPxComboBox_nandu.SelectedIndex = 0
            End If

            ' The scripts and the submit button's onclick are set up here, inside the first-load
            ' branch only.
            RegScript()

            ' Only the first range combo is filled up front, with every distinct value of its
            ' column (empty filter). The lower levels are filled by the TextChanged handlers as
            ' choices are made.
            FreshComboBox(ASPxComboBox_fanwei1, "范围1", "")
        End If

    End Sub
    ''' <summary>
    ''' Emits two client script blocks that drive the document editors and the save, and wires the
    ''' submit button to them. The controls must already exist, because their ClientID and UniqueID
    ''' values are embedded in the script text.
    ''' </summary>
    Private Sub RegScript()

        ' The two flags record whether each editor has a new document, and the submit button is
        ' enabled only after both AddNew(1) and AddNew with any other value have run.
        ' SaveAnswerDoc writes the second editor's document to a fixed local path and reports
        ' whether there was one to write. SaveAll runs Save only if the editors inside
        ' 'fanweiTable' pass validation. It then disables the button and resets both flags, so new
        ' documents must be created again, and it always returns false.
        Dim strDocOpen As String = "<script language='javascript'>" & vbCrLf & _
        "        var docAskOpen=false;" & vbCrLf & _
        "        var docAnserOpen=false;" & vbCrLf & _
        "        function AddNew( flage )" & vbCrLf & _
        "        { " & vbCrLf & _
        "            if(flage==1)" & vbCrLf & _
        "              {" & vbCrLf & _
        "                $get('DSOFramer1').CreateNew('Word.Document');" & vbCrLf & _
        "                docAskOpen=true;" & vbCrLf & _
        "                if(docAskOpen==true && docAnserOpen==true)" & vbCrLf & _
        "                    $get('" & Button_Submit.ClientID & "').disabled=false;" & vbCrLf & _
        "               }" & vbCrLf & _
        "            else " & vbCrLf & _
        "               {" & vbCrLf & _
        "                 $get('DSOFramer2').CreateNew('Word.Document');" & vbCrLf & _
        "                 docAnserOpen=true;" & vbCrLf & _
        "                 if(docAskOpen==true && docAnserOpen==true)" & vbCrLf & _
        "                    $get('" & Button_Submit.ClientID & "').disabled=false;" & vbCrLf & _
        "                }" & vbCrLf & _
        "                " & vbCrLf & _
        "        }" & vbCrLf & _
        "        function SaveAnswerDoc()" & vbCrLf & _
        "        {" & vbCrLf & _
        "            if(docAnserOpen==true)" & vbCrLf & _
        "              {" & vbCrLf & _
        "                  $get('DSOFramer2').Save('C:\\2.doc',true);" & vbCrLf & _
        "                  " & vbCrLf & _
        "                  return true;" & vbCrLf & _
        "               }" & vbCrLf & _
        "            else" & vbCrLf & _
        "                return false;" & vbCrLf & _
        "        }" & vbCrLf & _
        "        function SaveAll()" & vbCrLf & _
        "        {" & vbCrLf & _
        "            if(ASPxClientEdit.ValidateEditorsInContainerById('fanweiTable'))" & vbCrLf & _
        "             {" & vbCrLf & _
        "                Save();" & vbCrLf & _
        "                $get('" & Button_Submit.ClientID & "').disabled=true;" & vbCrLf & _
        "                docAskOpen=false;" & vbCrLf & _
        "                docAnserOpen=false;" & vbCrLf & _
        "             }" & vbCrLf & _
        "            return false;" & vbCrLf & _
        "        }" & vbCrLf & _
        "    </script>"
        ' Save finds the folder URL by cutting the current address at its last slash, so
        ' .../app/ShiTiEdit.aspx gives .../app, and posts to SaveDoc.aspx there. Each field is
        ' read from the form element named by the control's UniqueID and escaped. The first
        ' editor's current document goes as 'ask', and the saved answer file goes as 'answer' only
        ' when SaveAnswerDoc succeeded. Any reply other than '-1' closes both editors and blanks
        ' the range, source and text fields, while type and difficulty keep their values.
        Dim strSave As String = "<script language='javascript'> function Save(){" & vbCrLf & _
        "        " & vbCrLf & _
        "           var str=new String(window.location.href);       " & vbCrLf & _
        "           var pos=str.lastIndexOf('/');" & vbCrLf & _
        "           str=str.substring(0,pos);" & vbCrLf & _
        "           " & vbCrLf & _
        "            " & vbCrLf & _
        "            $get('DSOFramer1').HttpInit();" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('fanwei1',escape(document.getElementsByName('" & ASPxComboBox_fanwei1.UniqueID & "')[0].value));" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('fanwei2',escape(document.getElementsByName('" & ASPxComboBox_fanwei2.UniqueID & "')[0].value));" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('fanwei3',escape(document.getElementsByName('" & ASPxComboBox_fanwei3.UniqueID & "')[0].value));" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('fanwei4',escape(document.getElementsByName('" & ASPxComboBox_fanwei4.UniqueID & "')[0].value));" & vbCrLf & _
        "            " & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('tixing',escape(document.getElementsByName('" & ASPxComboBox_tixing.UniqueID & "')[0].value));" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('nandu',escape(document.getElementsByName('" & ASPxComboBox_nandu.UniqueID & "')[0].value));" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('laiyuan',escape(document.getElementsByName('" & ASPxTextBox_laiyuan.UniqueID & "')[0].value));" & vbCrLf & _
        "            " & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('zhishidian',escape(document.getElementsByName('" & ASPxMemo_zhishidian.UniqueID & "')[0].value));" & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostString('miaoshu',escape(document.getElementsByName('" & ASPxMemo_miaoshu.UniqueID & "')[0].value));" & vbCrLf & _
        "            " & vbCrLf & _
        "            $get('DSOFramer1').HttpAddPostCurrFile('ask', '');" & vbCrLf & _
        "            if(SaveAnswerDoc()==true)" & vbCrLf & _
        "                $get('DSOFramer1').HttpAddPostFile('answer','C:\\2.doc');" & vbCrLf & _
        "" & vbCrLf & _
        "          " & vbCrLf & _
        "" & vbCrLf & _
        "            msg=$get('DSOFramer1').HttpPost(str+'/SaveDoc.aspx');" & vbCrLf & _
        "            if(msg!='-1')" & vbCrLf & _
        "              {" & vbCrLf & _
        "                alert('添加成功！');" & vbCrLf & _
        "                //alert(msg);" & vbCrLf & _
        "                $get('DSOFramer1').Close();" & vbCrLf & _
        "                $get('DSOFramer2').Close();" & vbCrLf & _
        "                document.getElementsByName('" & ASPxComboBox_fanwei1.UniqueID & "')[0].value='';" & vbCrLf & _
        "                document.getElementsByName('" & ASPxComboBox_fanwei2.UniqueID & "')[0].value='';" & vbCrLf & _
        "                document.getElementsByName('" & ASPxComboBox_fanwei3.UniqueID & "')[0].value='';" & vbCrLf & _
        "                document.getElementsByName('" & ASPxComboBox_fanwei4.UniqueID & "')[0].value='';              " & vbCrLf & _
        "                document.getElementsByName('" & ASPxTextBox_laiyuan.UniqueID & "')[0].value='';" & vbCrLf & _
        "                document.getElementsByName('" & ASPxMemo_zhishidian.UniqueID & "')[0].value='';" & vbCrLf & _
        "                document.getElementsByName('" & ASPxMemo_miaoshu.UniqueID & "')[0].value='';" & vbCrLf & _
        "" & vbCrLf & _
        "              }" & vbCrLf & _
        "          " & vbCrLf & _
        "        }" & vbCrLf & _
        "    </script>"

        ' Both blocks are registered under this page type with distinct keys, because reusing a
        ' key would drop the second block. Their order does not matter, since the functions are
        ' only called later, on click.
        With Page.ClientScript
            .RegisterClientScriptBlock(Me.GetType, "save", strSave)
            .RegisterClientScriptBlock(Me.GetType, "funs", strDocOpen)
        End With

        ' Because SaveAll returns false, the button never posts the form, and saving happens
        ' entirely through the editor's HTTP post.
        Button_Submit.Attributes.Add("onclick", "return SaveAll();")
    End Sub
    ''' <summary>
    ''' Replaces the combo's items with the distinct values of colName that match strFilter, each
    ''' added through ToString, so an empty result leaves the combo empty. The data object is closed
    ''' before the list is used, and any exception is rethrown to the caller.
    ''' </summary>
    Private Sub FreshComboBox(ByVal combo As DevExpress.Web.ASPxEditors.ASPxComboBox, ByVal colName As String, ByVal strFilter As String)
        Try
            Dim s As New ShiTiClass
            Dim arr As ArrayList = s.GetDistinctCol(colName, strFilter)
            s.Close()
            If combo.Items.Count > 0 Then
                combo.Items.Clear()
            End If
            For Each o As Object In arr
                combo.Items.Add(o.ToString)
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Single quotes are doubled so the typed text stays inside the quoted literal: it's becomes
    ''' [范围1]='it''s'. Only the second level is refilled here, and the third and fourth keep
    ''' whatever items they had.
    ''' </summary>
    Protected Sub ASPxComboBox_fanwei1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strFilter As String = "[范围1]='" & ASPxComboBox_fanwei1.Text.Trim.Replace("'", "''") & "'"
        FreshComboBox(ASPxComboBox_fanwei2, "范围2", strFilter)

    End Sub

    Protected Sub ASPxComboBox_fanwei2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The third level is narrowed by both chosen values above it, each quote-escaped the same
        ' way.
        Dim strFilter As String = String.Format("[范围1]='{0}' and [范围2]='{1}'", ASPxComboBox_fanwei1.Text.Trim.Replace("'", "''"), ASPxComboBox_fanwei2.Text.Trim.Replace("'", "''"))
        FreshComboBox(ASPxComboBox_fanwei3, "范围3", strFilter)


    End Sub

    Protected Sub ASPxComboBox_fanwei3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The fourth and deepest level is filtered by all three values above it. No handler here
        ' refills anything below it.
        Dim strFilter As String = String.Format("[范围1]='{0}' and [范围2]='{1}' and [范围3]='{2}'", ASPxComboBox_fanwei1.Text.Trim.Replace("'", "''"), ASPxComboBox_fanwei2.Text.Trim.Replace("'", "''"), ASPxComboBox_fanwei3.Text.Trim.Replace("'", "''"))
        FreshComboBox(ASPxComboBox_fanwei4, "范围4", strFilter)

    End Sub
End Class
