<%@ Control Language="VB" AutoEventWireup="true" CodeBehind="LookUserInfo_Other.ascx.vb" Inherits="Business.Control_LookUserInfo_Other" %>
<%@ Register TagPrefix="dx" Namespace="DevExpress.Web.ASPxGridView" Assembly="DevExpress.Web.v7.2" %>
<%@ Register TagPrefix="dx" Namespace="DevExpress.Web.ASPxEditors" Assembly="DevExpress.Web.v7.2" %>
<dx:ASPxGridView ID="ASPxGridView1" runat="server" AutoGenerateColumns="False" ClientInstanceName="grid" DataSourceID="SqlDataSource1" Width="100%" KeyFieldName="ID" Settings-ShowColumnHeaders="True">
    <Templates>
        <DataRow>
                <div style="padding-right: 5px; padding-left: 5px; padding-bottom: 5px; padding-top: 5px">
                    <table class="templatetable" cellspacing="1" cellpadding="2"  width="100%">
                        <tbody>
                        <tr>
                            <td rowspan="5"><img alt="" src='GetUserImage.aspx?id=<%#DataBinder.Eval(Container.DataItem,"id")%>' width="100" /></td>
                            <td class="templatecaption">姓名：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"姓名")))%></td>
                            <td class="templatecaption">性别：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"性别")))%></td>
                        </tr>
                        <tr>
                            <td class="templatecaption">职务：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"职务")))%></td>
                            <td class="templatecaption">电话：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"电话")))%></td>
                        </tr>
                        <tr>
                            <td class="templatecaption">主页：</td>
                            <td><a href="<%#HttpUtility.HtmlAttributeEncode(Convert.ToString(IIf(System.Text.RegularExpressions.Regex.IsMatch(Convert.ToString(DataBinder.Eval(Container.DataItem,"主页")), "^https?://", System.Text.RegularExpressions.RegexOptions.IgnoreCase), Convert.ToString(DataBinder.Eval(Container.DataItem,"主页")), "")))%>" target="_blank"><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"主页")))%></a></td>
                            <td class="templatecaption">q q：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"qq")))%></td>
                        </tr>
                        <tr>
                            <td class="templatecaption">添加试题：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"添加试题数")))%></td>
                            <td class="templatecaption">生成试卷：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"生成试卷数")))%></td>
                        </tr>
                        <tr>
                            <td class="templatecaption">上传文件：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"上传文件数")))%></td>
                            <td class="templatecaption">下载文件：</td>
                            <td><%#HttpUtility.HtmlEncode(Convert.ToString(DataBinder.Eval(Container.DataItem,"下载文件数")))%></td>
                        </tr>
                       <tr>
                            <td colspan="5" style="text-align:right; padding:2px 2px 2px 2px">
                            
                           <!-- <%  If Roles.IsUserInRole(Membership.GetUser.UserName, "Admin") Then%>
                                <a href="javascript:void(0)"  onclick="if(confirm('确定要删除用户及此用户的试题及其它所有信息吗？')){ aspxGVDeleteRow('<%# ASPxGridView1.ClientID%>',<%#ASPxGridView1.FindVisibleIndexByKeyValue(Container.KeyValue)%>);}">删除</a>
                            <% End If%>-->
                                 <a href="javascript:aspxGVStartEditRow('<%# ASPxGridView1.ClientID%>',<%#ASPxGridView1.FindVisibleIndexByKeyValue(Container.KeyValue)%>)" >编辑</a>

                                 <!--
                            <a href="javascript:aspxGVAddNewRow('<%# ASPxGridView1.ClientID%>')" >添加</a>
                                -->
                            </td>
                        </tr>
                       </TBODY>
                   </TABLE>
              </DIV>
              
         </DataRow>
    </Templates>
    <Columns>
        <dx:GridViewDataTextColumn Caption="ID" FieldName="ID" ReadOnly="True" Visible="False" VisibleIndex="0">
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="姓名" FieldName="姓名" ReadOnly="True" VisibleIndex="0">
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataComboBoxColumn Caption="性别" FieldName="性别" Name="sex" VisibleIndex="1">
            <PropertiesComboBox MaxLength="4">
                <ValidationSettings CausesValidation="True">
                    <RequiredField ErrorText="请选择性别！" />
                </ValidationSettings>
                <Items>
                    <dx:ListEditItem Text="男" Value="男" />
                    <dx:ListEditItem Text="女" Value="女" />
                </Items>
            </PropertiesComboBox>
        </dx:GridViewDataComboBoxColumn>
        <dx:GridViewDataTextColumn Caption="职务" FieldName="职务" VisibleIndex="2">
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="电话" FieldName="电话" VisibleIndex="3">
            <PropertiesTextEdit>
                <ValidationSettings ErrorDisplayMode="Text">
                    <RegularExpression ErrorText="*" />
                </ValidationSettings>
            </PropertiesTextEdit>
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="主页" FieldName="主页" VisibleIndex="4">
            <PropertiesTextEdit>
                <ValidationSettings>
                    <RegularExpression ErrorText="请输入正确的网络地址，例：http://www.baidu.com" ValidationExpression="http(s)?://([\w-]+\.)+[\w-]+(/[\w- ./?%&=]*)?" />
                </ValidationSettings>
            </PropertiesTextEdit>
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="QQ" FieldName="QQ" VisibleIndex="5">
            <PropertiesTextEdit>
                <ValidationSettings>
                    <RegularExpression ErrorText="错误的QQ号码。" ValidationExpression="^[1-9]*[1-9][0-9]*$" />
                </ValidationSettings>
            </PropertiesTextEdit>
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="添加试题数" FieldName="添加试题数" ReadOnly="True" VisibleIndex="6">
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="生成试卷数" FieldName="生成试卷数" ReadOnly="True" VisibleIndex="7">
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="上传文件数" FieldName="上传文件数" ReadOnly="True" VisibleIndex="8">
            <PropertiesTextEdit ConvertEmptyStringToNull="False">
            </PropertiesTextEdit>
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn Caption="下载文件数" FieldName="下载文件数" ReadOnly="True" VisibleIndex="9">
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewCommandColumn VisibleIndex="10">
            <UpdateButton Text="更新" />
            <ClearFilterButton Visible="True">
            </ClearFilterButton>
            <CancelButton Text="取消" />
            <EditButton Visible="True">
            </EditButton>
        </dx:GridViewCommandColumn>
    </Columns>
    <SettingsText CommandCancel="取消" CommandUpdate="更新" CommandEdit="编辑" CommandClearFilter="清除" CommandDelete="删除" CommandNew="添加" CommandSelect="选择"  />
    <SettingsPager PageSize="1" Visible="False">
       
    </SettingsPager>
    <Settings GridLines="Horizontal" />
    <SettingsLoadingPanel Text="读取数据&amp;hellip;" />
    <SettingsEditing Mode="EditForm" />
</dx:ASPxGridView>    
<asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>"
        DeleteCommand="DELETE FROM [user] WHERE [ID] = @ID" InsertCommand="INSERT INTO [user] ([姓名], [性别], [职务], [电话], [主页], [QQ], [添加试题数], [生成试卷数], [上传文件数], [下载文件数]) VALUES (@姓名, @性别, @职务, @电话, @主页, @QQ, @添加试题数, @生成试卷数, @上传文件数, @下载文件数)"
        SelectCommand="SELECT [ID], [姓名], [性别], [职务], [电话], [主页], [QQ], [添加试题数], [生成试卷数], [上传文件数], [下载文件数] FROM [user] WHERE ([姓名] = @姓名)"
        UpdateCommand="UPDATE [user] SET [姓名] = @姓名, [性别] = @性别, [职务] = @职务, [电话] = @电话, [主页] = @主页, [QQ] = @QQ, [添加试题数] = @添加试题数, [生成试卷数] = @生成试卷数, [上传文件数] = @上传文件数, [下载文件数] = @下载文件数 WHERE [ID] = @ID">
        <DeleteParameters>
            <asp:Parameter Name="ID" Type="Int32" />
        </DeleteParameters>
        <UpdateParameters>
            <asp:Parameter Name="姓名" Type="String" />
            <asp:Parameter Name="性别" Type="String" />
            <asp:Parameter Name="职务" Type="String" />
            <asp:Parameter Name="电话" Type="String" />
            <asp:Parameter Name="主页" Type="String" />
            <asp:Parameter Name="QQ" Type="String" />
            <asp:Parameter Name="添加试题数" Type="Int32" />
            <asp:Parameter Name="生成试卷数" Type="Int32" />
            <asp:Parameter Name="上传文件数" Type="Int32" />
            <asp:Parameter Name="下载文件数" Type="Int32" />
            <asp:Parameter Name="ID" Type="Int32" />
        </UpdateParameters>
        <InsertParameters>
            <asp:Parameter Name="姓名" Type="String" />
            <asp:Parameter Name="性别" Type="String" />
            <asp:Parameter Name="职务" Type="String" />
            <asp:Parameter Name="电话" Type="String" />
            <asp:Parameter Name="主页" Type="String" />
            <asp:Parameter Name="QQ" Type="String" />
            <asp:Parameter Name="添加试题数" Type="Int32" />
            <asp:Parameter Name="生成试卷数" Type="Int32" />
            <asp:Parameter Name="上传文件数" Type="Int32" />
            <asp:Parameter Name="下载文件数" Type="Int32" />
        </InsertParameters>
    </asp:SqlDataSource>
