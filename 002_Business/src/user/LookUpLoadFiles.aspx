<%@ Page Language="VB" MasterPageFile="~/MasterPage.master" AutoEventWireup="true" CodeBehind="LookUpLoadFiles.aspx.vb" Inherits="Business.user_LookUpLoadFiles" Title="检索资源" Theme="Glass"%>
<%@ Register Src="~/Control/LookUpLoadFiles.ascx" TagName="LookUpLoadFiles" TagPrefix="uc1" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" Runat="Server">
    <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <uc1:LookUpLoadFiles ID="LookUpLoadFiles1" runat="server"/></ContentTemplate>
    </asp:UpdatePanel>
<br />
        <asp:Panel ID="Panel1" runat="server" Width="95%" HorizontalAlign="Justify">         &nbsp;</asp:Panel>

</asp:Content>
