<%@ Control Language="vb" AutoEventWireup="true" CodeBehind="SiteStarsUser.ascx.vb"
    Inherits="Business.Control_SiteStarsUser" %>
<%@Import Namespace="System.Data" %>
    <h2 align="left"><img src="./img/png/16/star.png" border="0" />&nbsp;明星用户</h2>
    
<asp:Repeater ID="Repeater1" DataSourceID="SqlDataSource_User" runat="server">
        <ItemTemplate>
            
               <TABLE width="100%">
               <TR>
                <TD style="WIDTH: 12px" rowSpan=5><IMG alt="" src='GetHeadPic.aspx?id=<%# Convert.ToString(DataBinder.Eval(Container.DataItem, "ID")) %>' width="100"  /></TD>
                <TD style="WIDTH: 50px">姓名:</TD>
                <TD style="WIDTH: 61px"><%#Server.HtmlEncode(Convert.ToString(Eval("姓名")))%></TD>
              </TR>
              <TR>
                <TD style="WIDTH: 50px">性别:</TD>
                <TD style="WIDTH: 61px"><%#Server.HtmlEncode(Convert.ToString(Eval("性别")))%></TD>
              </TR>
              <TR>
                <TD style="WIDTH: 50px">职务:</TD>
                <TD style="WIDTH: 61px"><%#Server.HtmlEncode(Convert.ToString(Eval("职务")))%></TD>
                </TR>
                    <tr>
                        <td style="width: 50px">
                            试题数:</td>
                        <td style="width: 61px">
                            <asp:Literal ID="Literal1" runat="server" Text='<%#Eval("添加试题数","{0:D}")%>'></asp:Literal></td>
                    </tr>
                    <tr>
                        <td style="width: 50px">
                            文件数:
                        </td>
                        <td style="width: 61px">
                            <asp:Literal ID="Literal2" runat="server" Text='<%#Eval("上传文件数","{0:D}")%>'></asp:Literal>
                        </td>
                    </tr>
                
                </TABLE>
            
        </ItemTemplate>
        
    </asp:Repeater>
<asp:SqlDataSource ID="SqlDataSource_User" runat="server" ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>"
        SelectCommand="SELECT TOP (1) 姓名, 性别, 职务, ID, 添加试题数, 上传文件数 FROM [user] ORDER BY 添加试题数 DESC, 上传文件数 DESC, 生成试卷数 DESC"
        DataSourceMode="DataReader"></asp:SqlDataSource>
