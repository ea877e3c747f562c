<%@ Control Language="VB" AutoEventWireup="true" CodeBehind="LookUpLoadFiles.ascx.vb" Inherits="Business.Control_LookUpLoadFiles" %>
<div style="width: 100%; padding-left:40px">
    <br />
<dx:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" HeaderText="检索数据" 
        Width="200px">
    <PanelCollection>
        <dx:PanelContent runat="server">
            <table>
                <tr>
                    <td style="width: 34px">
                        <dx:ASPxLabel ID="ASPxLabel2" runat="server" Text="选择分类：" 
                            Width="73px">
                        </dx:ASPxLabel>
                    </td>
                    <td style="width: 54px">
                        <dx:ASPxComboBox ID="ASPxComboBox1" runat="server" SelectedIndex="0">
                            <Items>
                                <dx:ListEditItem Text="全部" Value="*" />
                            </Items>
                        </dx:ASPxComboBox>
                    </td>
                    <td style="width: 75px"><dx:ASPxLabel ID="ASPxLabel4" runat="server" Text="上传者：" 
                            Width="73px">
                            </dx:ASPxLabel>
                    </td>
                    <td style="width: 145px">
                        <dx:ASPxComboBox ID="ASPxComboBox_user" runat="server" SelectedIndex="0">
                            <Items>
                                <dx:ListEditItem Text="全部" Value="全部" />
                            </Items>
                        </dx:ASPxComboBox>
                    </td>
                    <td style="width: 118px">
                        <asp:Button ID="Button_Filter" runat="server" Height="24px" Text="检索" 
                            Width="53px" /></td>
                    <td align="center" width="150">
                        <dx:ASPxHyperLink ID="ASPxHyperLink1" runat="server" 
                            NavigateUrl="~/user/LookUpLoadFiles_My.aspx" Text="管理我的资源" Width="80px">
                        </dx:ASPxHyperLink>
                        <asp:UpdateProgress ID="UpdateProgress1" runat="server">
                            <ProgressTemplate>
                                <img src="../img/progress1.gif" />
                                刷新数据...
                            </ProgressTemplate>
                        </asp:UpdateProgress>
                    </td>
                    <td align="center" width="150">
                    </td>
                </tr>
            </table>

        </dx:PanelContent>
    </PanelCollection>
    <HeaderImage Url="~/img/png/16/find_base.png">
    </HeaderImage>
</dx:ASPxRoundPanel>
</div>
&nbsp;
<dx:ASPxDataView ID="ASPxDataView1" runat="server" ColumnCount="4" 
    DataSourceID="SqlDataSource1" Width="100%">
    <ItemTemplate>
        <b>上传者</b>:
        <a href="javascript:void(0)" onclick="OnShowUserInfo( this,'<%#  HttpUtility.HtmlEncode(Convert.ToString( Eval("上传者")).Replace("\", "\\").Replace("'", "\'")) %>' )"><%#  HttpUtility.HtmlEncode(Convert.ToString( Eval("上传者"))) %></a>        
        <br />
        <b>类别</b>:
        <asp:Label ID="类别Label" runat="server" Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("类别"))) %>' /><br />
        <b>文件名</b>:
        <dx:ASPxLabel ID="ASPxLabel1" runat="server" EncodeHtml="True" Text='<%# Bind("文件名") %>'>
        </dx:ASPxLabel>
       
        <br />
        <b>下载次数</b>:
        <asp:Label ID="下载次数Label" runat="server" Text='<%# Bind("下载次数") %>' /><br />
        <b>上传日期</b>:
        <asp:Label ID="上传日期Label" runat="server" Text='<%# Bind("上传日期") %>' /><br />
        <b>描述</b>:
        <br />
        <dx:ASPxLabel ID="ASPxLabel3" runat="server" EncodeHtml="True" Text='<%# Bind("描述") %>'>
        </dx:ASPxLabel>
            <div style="width: 100%; height: 22px; text-align: right">
             <a href="downloadfiles.aspx?id=<%# Eval("ID") %>">下载</a>
            </div>
    </ItemTemplate>
    <PagerSettings Position="Bottom">
        <Summary Text="页 {0} 总 {1}" />
    </PagerSettings>
    <ItemStyle HorizontalAlign="Left" Font-Size="XSmall" Height="120px" />
    <PagerStyle><Paddings PaddingLeft="0px" /></PagerStyle>
</dx:ASPxDataView>
<asp:SqlDataSource ID="SqlDataSource1" runat="server" 
    ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>" 
    DeleteCommand="DELETE FROM [file] WHERE [ID] = @ID" 
    InsertCommand="INSERT INTO [file] ([上传者], [类别], [文件名], [下载次数], [上传日期], [描述]) VALUES (@上传者, @类别, @文件名, @下载次数, @上传日期, @描述)" 
    SelectCommand="SELECT [ID], [上传者], [类别], [文件名], [下载次数], [上传日期], [描述] FROM [file] ORDER BY [上传日期] DESC" 
    UpdateCommand="UPDATE [file] SET [上传者] = @上传者, [类别] = @类别, [文件名] = @文件名, [下载次数] = @下载次数, [上传日期] = @上传日期, [描述] = @描述 WHERE [ID] = @ID" 
    SqlCacheDependency="shiti:file">
    <DeleteParameters>
        <asp:Parameter Name="ID" Type="Int32" />
    </DeleteParameters>
    <UpdateParameters>
        <asp:Parameter Name="上传者" Type="String" />
        <asp:Parameter Name="类别" Type="String" />
        <asp:Parameter Name="文件名" Type="String" />
        <asp:Parameter Name="下载次数" Type="Int32" />
        <asp:Parameter Name="上传日期" Type="DateTime" />
        <asp:Parameter Name="描述" Type="String" />
        <asp:Parameter Name="ID" Type="Int32" />
    </UpdateParameters>
    <InsertParameters>
        <asp:Parameter Name="上传者" Type="String" />
        <asp:Parameter Name="类别" Type="String" />
        <asp:Parameter Name="文件名" Type="String" />
        <asp:Parameter Name="下载次数" Type="Int32" />
        <asp:Parameter Name="上传日期" Type="DateTime" />
        <asp:Parameter Name="描述" Type="String" />
    </InsertParameters>
</asp:SqlDataSource>
&nbsp;<br />

<uc1:ShowUserInfo ID="ShowUserInfo1" runat="server" />
