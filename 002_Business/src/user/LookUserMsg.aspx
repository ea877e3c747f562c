<%@ Page Language="VB" MasterPageFile="~/MasterPage.master" AutoEventWireup="true" CodeBehind="LookUserMsg.aspx.vb" Inherits="Business.user_LookUserMsg" Title="查看纸条留言" Theme="Glass"%>
<%@ Register Src="~/Control/ShowSendMsg.ascx" TagName="ShowSendMsg" TagPrefix="uc2" %>
<%@ Register Src="~/Control/ShowUserInfo.ascx" TagName="ShowUserInfo" TagPrefix="uc1" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" Runat="Server">

<dxwdv:ASPxDataView ID="ASPxDataView1" runat="server" DataSourceID="SqlDataSource1" Width="80%">
    <ItemTemplate>

            <b>发送者</b>:
            <a href="javascript:void(0)" onclick="OnShowUserInfo( this,'<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("发送者")).Replace("\", "\\").Replace("'", "\'")) %>' )"><%# HttpUtility.HtmlEncode(Convert.ToString(Eval("发送者"))) %></a>        
            <br />
            <b>日期</b>:
            <asp:Label ID="日期Label" runat="server" Text='<%# Eval("日期") %>'></asp:Label><br />
            <b>消息</b>:
            <div style="width:100%; height:100%">
            <%# HttpUtility.HtmlEncode(Convert.ToString(Eval("消息"))) %>
            </div>
            <br />
            <div style="width: 100%; height: 22px; text-align: right">
                <a href="javascript:void(0)" onclick="OnShowSendMsgWindow( this,'<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("发送者")).Replace("\", "\\").Replace("'", "\'")) %>' )">回复</a>&nbsp;|&nbsp<asp:LinkButton ID="LinkButton1" runat="server" CommandArgument='<%# Eval("ID","{0}") %>' OnClientClick="javascript:return confirm('你确定要删除此消息吗？');" onclick="OnDeleteMsg">删除</asp:LinkButton></div>
        </ItemTemplate>
<PagerSettings Position="Bottom">
                <Summary Text="页 {0} 总 {1}"></Summary>
</PagerSettings>
<ItemStyle Font-Size="12px" Height="80px" />
</dxwdv:ASPxDataView>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" 
        ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>" 
        DeleteCommand="DELETE FROM [usermsg] WHERE [ID] = @ID AND [姓名] = @姓名" 
        InsertCommand="INSERT INTO [usermsg] ([姓名], [发送者], [日期], [消息]) VALUES (@姓名, @发送者, @日期, @消息)" 
        SelectCommand="SELECT * FROM [usermsg] WHERE ([姓名] = @姓名)" 
        UpdateCommand="UPDATE [usermsg] SET [姓名] = @姓名, [发送者] = @发送者, [日期] = @日期, [消息] = @消息 WHERE [ID] = @ID">
        <DeleteParameters>
            <asp:Parameter Name="ID" Type="Int32" />
            <asp:Parameter Name="姓名" Type="String" />
        </DeleteParameters>
        <UpdateParameters>
            <asp:Parameter Name="姓名" Type="String" />
            <asp:Parameter Name="发送者" Type="String" />
            <asp:Parameter Name="日期" Type="DateTime" />
            <asp:Parameter Name="消息" Type="String" />
            <asp:Parameter Name="ID" Type="Int32" />
        </UpdateParameters>
        <InsertParameters>
            <asp:Parameter Name="姓名" Type="String" />
            <asp:Parameter Name="发送者" Type="String" />
            <asp:Parameter Name="日期" Type="DateTime" />
            <asp:Parameter Name="消息" Type="String" />
        </InsertParameters>
        <SelectParameters>
            <asp:Parameter DefaultValue="*" Name="姓名" Type="String" />
        </SelectParameters>
    </asp:SqlDataSource>
<uc1:ShowUserInfo ID="ShowUserInfo1" runat="server" />
<uc2:ShowSendMsg ID="ShowSendMsg1" runat="server" />

</asp:Content>
