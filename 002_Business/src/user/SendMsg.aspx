<%@ Page Language="VB" AutoEventWireup="true" CodeBehind="SendMsg.aspx.vb" Inherits="Business.user_SendMsg" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml" >
<head runat="server">
    <title>传纸条</title>
</head>
<body style="margin: 4px; font-size: 12px">
    <form id="form1" runat="server">
    <div>
        发给：<asp:Label ID="Label1" runat="server"></asp:Label><br />
        <asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" Rows="9" Width="330px"></asp:TextBox><br />
        <asp:Button ID="Button1" runat="server" Text="发送" OnClick="Button1_Click" />
    </div>
    </form>
</body>
</html>
