<%@ Control Language="vb" AutoEventWireup="true" CodeBehind="LookUserInfo_Other.ascx.vb"
    Inherits="Business.Control_LookUserInfo_Other" %>
<dx:ASPxGridView ID="ASPxGridView1" runat="server" AutoGenerateColumns="False" 
    DataSourceID="SqlDataSource1" EnableTheming="False" Theme="">
    <Columns>
        <dx:GridViewDataTextColumn FieldName="Literal" ReadOnly="True" 
            VisibleIndex="0" Caption="来源" ShowInCustomizationForm="False">
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn FieldName="LastPasswordChangedDate" 
            VisibleIndex="1" Caption="修改日期" ReadOnly="True" 
            ShowInCustomizationForm="False" Width="20%">
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataTextColumn FieldName="Value" VisibleIndex="2"  ReadOnly="True" 
            ShowInCustomizationForm="False">
        </dx:GridViewDataTextColumn>
    </Columns>
</dx:ASPxGridView>
<asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>"
    InsertCommand="INSERT INTO memberhistory(UserName, LastModify, FieldValues) VALUES (?users,?datetime,?value)"
    SelectCommand="Select Literal,LastPasswordChangedDate,Value from Membership,AutoAddItem where userid=userID  AND memberhistory.username=?姓名 order by LastPasswordChangedDate desc"
    UpdateCommand="UPDATE membershipuser SET LastActivityDate=?value  WHERE (UserName = ?users)">
    <InsertParameters>
        <asp:Parameter Name="users" />
        <asp:Parameter Name="value" />
        <asp:Parameter Name="datetime" />
    </InsertParameters>
    <UpdateParameters>
        <asp:Parameter Name="value" />
        <asp:Parameter Name="users" />
    </UpdateParameters>
</asp:SqlDataSource>
