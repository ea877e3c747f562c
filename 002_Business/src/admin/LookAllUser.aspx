<%@ Page Language="VB" MasterPageFile="~/MasterPage.master"  AutoEventWireup="true"
    CodeBehind="LookAllUser.aspx.vb" Inherits="Business.admin_LookAllUser" title="维护用户" Theme="Glass"%>
<%@ MasterType VirtualPath="~/MasterPage.master" %>
<%@ Register Src="~/Control/ShowUserInfo.ascx" TagName="ShowUserInfo" TagPrefix="uc1" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" Runat="Server">
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        <Services>
        <asp:ServiceReference path="~/WebService.asmx"/>
        </Services>
        </asp:ScriptManager>
<script type="text/javascript">
function UnLockUser(name) {
    if (!confirm('确定要解锁用户 ' + name + ' 吗？')) return;
    Business.WebService.UnLockUser(name, function (ok) { alert(ok ? '解锁成功！' : '解锁失败！'); grid1.Refresh(); });
}
function DeleteUser(name) {
    if (!confirm('确定要删除用户 ' + name + ' 及此用户的其它所有信息吗？')) return;
    Business.WebService.DeleteUser(name, function (ok) { alert(ok ? '删除成功！' : '删除失败！'); grid1.Refresh(); });
}
</script>
<br />
<br />
<br />
<dx:ASPxGridView ID="ASPxGridView1" runat="server" Width="80%" 
        ClientInstanceName="grid1" AutoGenerateColumns="False" 
        DataSourceID="ObjectDataSource1">
        <Columns>
            <dx:GridViewDataTextColumn  ReadOnly="True" VisibleIndex="0" FieldName="UserName" Caption="用户名">
            <DataItemTemplate>
               <a href="javascript:void(0)" onclick="OnShowUserInfo(this,'<%#HttpUtility.HtmlEncode(Convert.ToString(Eval("UserName")).Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n"))%>')" title="查看用户其它信息"><%#HttpUtility.HtmlEncode(Convert.ToString(Eval("UserName")))%></a>
            
</DataItemTemplate>
            </dx:GridViewDataTextColumn>
            <dx:GridViewDataCheckColumn ReadOnly="True" VisibleIndex="1" FieldName="IsOnline" Caption="在线">
            </dx:GridViewDataCheckColumn>
            <dx:GridViewDataCheckColumn ReadOnly="True" VisibleIndex="2" 
                FieldName="IsLockedOut" Caption="锁定">
                <DataItemTemplate>

<%#Convert.ToString(GetUnLockLink(Eval("IsLockedOut"),Eval("UserName").ToString()))%>

</DataItemTemplate>
            </dx:GridViewDataCheckColumn>
            <dx:GridViewDataTextColumn ReadOnly="True" VisibleIndex="3" 
                FieldName="PasswordQuestion" Caption="密码问题" Visible="False">
            </dx:GridViewDataTextColumn>
            <dx:GridViewDataTextColumn VisibleIndex="3" FieldName="Email" Caption="邮箱">
            <DataItemTemplate>
       <a href="mailto:<%#HttpUtility.HtmlEncode(Convert.ToString(Eval("Email")))%>" title="发邮件"><%#HttpUtility.HtmlEncode(Convert.ToString(Eval("Email")))%></a> 
    </DataItemTemplate>
            </dx:GridViewDataTextColumn>
            <dx:GridViewDataDateColumn ReadOnly="True" VisibleIndex="4" 
                FieldName="CreationDate" Caption="创建日期">
            </dx:GridViewDataDateColumn>
            <dx:GridViewDataDateColumn ReadOnly="True" VisibleIndex="5" 
                FieldName="LastPasswordChangedDate" Caption="上次密码修改日期">
            </dx:GridViewDataDateColumn>
            <dx:GridViewDataDateColumn ReadOnly="True" VisibleIndex="6" 
                FieldName="LastLockoutDate" Caption="最后锁定日期">
            </dx:GridViewDataDateColumn>
            <dx:GridViewDataDateColumn VisibleIndex="7" FieldName="LastLoginDate" 
                Caption="上次登录日期">
            </dx:GridViewDataDateColumn>
            <dx:GridViewDataDateColumn VisibleIndex="8" FieldName="LastActivityDate" 
                Caption="上次活动日期">
            </dx:GridViewDataDateColumn>
            <dx:GridViewDataTextColumn VisibleIndex="9" Caption="删除">
            <DataItemTemplate>
    <%#Convert.ToString(GetDeleteUserLink(Eval("UserName").ToString()))%>
</DataItemTemplate>
            </dx:GridViewDataTextColumn>
        </Columns>
        <SettingsPager PageSize="20">
            <Summary Text="页 {0} 总 {1} ({2} 项)" />
        </SettingsPager>
    </dx:ASPxGridView> <asp:ObjectDataSource ID="ObjectDataSource1" runat="server" 
        SelectMethod="GetAllUsers" TypeName="Business.UserInfoClass">
    </asp:ObjectDataSource> <!--为在查看试题中，查看试题作者信息，并可能向其发消息，加入两个功能控件--><uc1:ShowUserInfo id="ShowUserInfo1" runat="server" >
</uc1:ShowUserInfo> <BR /><BR />
<br />
<br />
<br />
<br />
<br />
<br />
<br />
<br />
<br />
<br />
<br />
<br />    <br />
    <br />
    <br />
    <br />
    <br />
    <br />
<br />
</asp:Content>
