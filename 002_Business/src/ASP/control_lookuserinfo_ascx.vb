' Builds the user-info control's tree in code: a group-box round panel whose one content area
' holds an HTML table of four label and text-box rows plus an update button. FrameworkInitialize
' points the control at the shared string resource and then calls BuildControlTree, which works
' down through the round panel, its panel collection and its content to the single-control Build
' methods. Each Build method stores its control in the matching inherited field, so
' Control_LookUserInfo's Page_Load and Button1_Click work on the same instances. The update button
' checks the table's editors in the browser before it posts back.
Imports Business
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxRoundPanel

Namespace Global.ASP
    Public Class control_lookuserinfo_ascx
        Inherits Control_LookUserInfo

        ''' <summary>
        ''' Shared by every instance of the control and set on the first construction, so the string
        ''' resource is read once per application domain and not once per request.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds what ReadStringResource returned; FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and CreateResourceBasedLiteralControl reads markup from it.
        ''' </summary>
        Private Shared stringResource As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Control/LookUserInfo.ascx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                initialized = True
            End If
        End Sub

        Private Function BuildASPxLabel1() As ASPxLabel
            Dim userNameLabel As New ASPxLabel()
            ' The inherited field is assigned before the control is configured, so Page_Load finds
            ' this instance; every Build method below follows the same pattern.
            ASPxLabel1 = userNameLabel
            userNameLabel.ApplyStyleSheetSkin(Me.Page)
            userNameLabel.ID = "ASPxLabel1"
            ' Default caption; Page_Load sets the captions again on the first request.
            userNameLabel.Text = "用户名："
            Return userNameLabel
        End Function

        Private Function BuildASPxTextBox1() As ASPxTextBox
            Dim userNameBox As New ASPxTextBox()
            ASPxTextBox1 = userNameBox
            userNameBox.ApplyStyleSheetSkin(Me.Page)
            userNameBox.ID = "ASPxTextBox1"
            userNameBox.Width = New Unit(170.0, UnitType.Pixel)
            Return userNameBox
        End Function

        Private Function BuildASPxLabel2() As ASPxLabel
            Dim emailLabel As New ASPxLabel()
            ASPxLabel2 = emailLabel
            emailLabel.ApplyStyleSheetSkin(Me.Page)
            emailLabel.ID = "ASPxLabel2"
            emailLabel.Text = "邮箱："
            Return emailLabel
        End Function

        Private Sub BuildEmailRegexPattern(ByVal pattern As RegularExpressionValidationPattern)
            pattern.ErrorText = "邮箱地址错误！"
            pattern.ValidationExpression = "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*"
        End Sub

        Private Sub BuildEmailRequiredPattern(ByVal pattern As RequiredFieldValidationPattern)
            pattern.ErrorText = "请输入邮箱地址！"
            ' An empty box fails this rule with its own message, separate from the pattern error.
            pattern.IsRequired = True
        End Sub

        Private Sub BuildEmailValidation(ByVal settings As DevExpress.Web.ASPxEditors.ValidationSettings)
            settings.EnableCustomValidation = True
            BuildEmailRegexPattern(settings.RegularExpression)
            BuildEmailRequiredPattern(settings.RequiredField)
        End Sub

        Private Function BuildASPxTextBox2() As ASPxTextBox
            Dim emailBox As New ASPxTextBox()
            ASPxTextBox2 = emailBox
            emailBox.ApplyStyleSheetSkin(Me.Page)
            emailBox.ID = "ASPxTextBox2"
            emailBox.Width = New Unit(170.0, UnitType.Pixel)
            ' The settings object belongs to the text box, so the rules are added to it in place.
            BuildEmailValidation(emailBox.ValidationSettings)
            Return emailBox
        End Function

        Private Function BuildASPxLabel3() As ASPxLabel
            Dim createdLabel As New ASPxLabel()
            ASPxLabel3 = createdLabel
            createdLabel.ApplyStyleSheetSkin(Me.Page)
            createdLabel.ID = "ASPxLabel3"
            createdLabel.Text = "申请日期："
            createdLabel.Width = New Unit(63.0, UnitType.Pixel)
            Return createdLabel
        End Function

        Private Function BuildASPxTextBox3() As ASPxTextBox
            Dim createdBox As New ASPxTextBox()
            ASPxTextBox3 = createdBox
            createdBox.ApplyStyleSheetSkin(Me.Page)
            createdBox.ID = "ASPxTextBox3"
            createdBox.Width = New Unit(170.0, UnitType.Pixel)
            Return createdBox
        End Function

        Private Function BuildASPxLabel4() As ASPxLabel
            Dim lastLoginLabel As New ASPxLabel()
            ASPxLabel4 = lastLoginLabel
            lastLoginLabel.ApplyStyleSheetSkin(Me.Page)
            lastLoginLabel.ID = "ASPxLabel4"
            lastLoginLabel.Text = "上次登录日期："
            lastLoginLabel.Width = New Unit(88.0, UnitType.Pixel)
            Return lastLoginLabel
        End Function

        Private Function BuildASPxTextBox4() As ASPxTextBox
            Dim lastLoginBox As New ASPxTextBox()
            ASPxTextBox4 = lastLoginBox
            lastLoginBox.ApplyStyleSheetSkin(Me.Page)
            lastLoginBox.ID = "ASPxTextBox4"
            lastLoginBox.Width = New Unit(170.0, UnitType.Pixel)
            Return lastLoginBox
        End Function

        Private Function BuildButton1() As Button
            Dim updateButton As New Button()
            Button1 = updateButton
            updateButton.ApplyStyleSheetSkin(Me.Page)
            updateButton.ID = "Button1"
            updateButton.Text = "更新邮箱"
            ' The client click returns the result of validating every DevExpress editor inside the
            ' element with id RegInfoTable, and a false result cancels the postback in the
            ' browser. That id comes from the table markup in BuildPanelContent, so renaming one
            ' without the other breaks the check.
            updateButton.OnClientClick = "return ASPxClientEdit.ValidateEditorsInContainerById('RegInfoTable');"
            ' Button1_Click, in Control_LookUserInfo, writes the e-mail box's text back to the
            ' membership user.
            AddHandler updateButton.Click, AddressOf Button1_Click
            Return updateButton
        End Function

        Private Function BuildPanelContent() As PanelContent
            Dim content As New PanelContent()
            content.ApplyStyleSheetSkin(Me.Page)
            ' Content is added through IParserAccessor, so literals and controls become children
            ' in the order added, which is also the order they render.
            Dim parser As IParserAccessor = content
            ' Opens the table whose id the update button's client script validates.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <table id=""RegInfoTable"" width=""100%"">" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 22px;"" width=""100"">" & vbCrLf & "                        "))
            Dim userNameLabel As ASPxLabel = BuildASPxLabel1()
            parser.AddParsedSubObject(userNameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 22px"">" & vbCrLf & "                        "))
            Dim userNameBox As ASPxTextBox = BuildASPxTextBox1()
            parser.AddParsedSubObject(userNameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 22px;"" width=""100"">" & vbCrLf & "                        "))
            Dim emailLabel As ASPxLabel = BuildASPxLabel2()
            parser.AddParsedSubObject(emailLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 22px"">" & vbCrLf & "                        "))
            Dim emailBox As ASPxTextBox = BuildASPxTextBox2()
            parser.AddParsedSubObject(emailBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 22px;"" width=""100"">" & vbCrLf & "                        "))
            Dim createdLabel As ASPxLabel = BuildASPxLabel3()
            parser.AddParsedSubObject(createdLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 22px"">" & vbCrLf & "                        "))
            Dim createdBox As ASPxTextBox = BuildASPxTextBox3()
            parser.AddParsedSubObject(createdBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 22px;"" width=""100"">" & vbCrLf & "                        "))
            Dim lastLoginLabel As ASPxLabel = BuildASPxLabel4()
            parser.AddParsedSubObject(lastLoginLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 22px"">" & vbCrLf & "                        "))
            Dim lastLoginBox As ASPxTextBox = BuildASPxTextBox4()
            parser.AddParsedSubObject(lastLoginBox)
            ' This markup comes from the shared string resource, so SetStringResourcePointer must
            ' run before this method. It sits between the last text box and the button.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(35526, 363, True))
            Dim updateButton As Button = BuildButton1()
            parser.AddParsedSubObject(updateButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        "))
            Return content
        End Function

        Private Sub BuildPanelCollection(ByVal panels As PanelCollection)
            Dim content As PanelContent = BuildPanelContent()
            ' The round panel renders the single content block added to its panel collection.
            panels.Add(content)
        End Sub

        Private Function BuildASPxRoundPanel1() As ASPxRoundPanel
            Dim roundPanel As New ASPxRoundPanel()
            ASPxRoundPanel1 = roundPanel
            roundPanel.ApplyStyleSheetSkin(Me.Page)
            roundPanel.ID = "ASPxRoundPanel1"
            roundPanel.Height = New Unit(171.0, UnitType.Pixel)
            roundPanel.Width = New Unit(100.0, UnitType.Percentage)
            roundPanel.HeaderText = ""
            ' GroupBox view with an empty header draws only a framed box around the table.
            roundPanel.View = DevExpress.Web.ASPxRoundPanel.View.GroupBox
            BuildPanelCollection(roundPanel.PanelCollection)
            Return roundPanel
        End Function

        Private Sub BuildControlTree(ByVal ctrl As control_lookuserinfo_ascx)
            Dim roundPanel As ASPxRoundPanel = BuildASPxRoundPanel1()
            Dim parser As IParserAccessor = ctrl
            ' The round panel is the control's first child, followed by a line-break literal.
            parser.AddParsedSubObject(roundPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first. The resource pointer is set next, before
            ' BuildControlTree, because BuildPanelContent reads from that resource.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
        End Sub
    End Class
End Namespace
