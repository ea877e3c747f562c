<%@ Control Language="VB" CodeBehind="LookUpLoadFiles_My.ascx.vb" Inherits="Business.Control_LookUpLoadFiles_My" %>
<%@ Register Assembly="DevExpress.Web.v7.2" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dx" %>
<%@ Register Src="ShowUserInfo.ascx" TagName="ShowUserInfo" TagPrefix="uc1" %>
<dx:ASPxGridView ID="ASPxGridView1" runat="server" 
    AutoGenerateColumns="False" DataSourceID="SqlDataSource1" KeyFieldName="ID" 
    Width="85%">
    <Columns>
        <dx:GridViewDataTextColumn Caption="ID" FieldName="ID" ReadOnly="True" 
            Visible="False" VisibleIndex="0">
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewDataHyperLinkColumn Caption="上传者" FieldName="上传者" ReadOnly="True" 
            VisibleIndex="0">
            <DataItemTemplate>
                <a href="javascript:void(0)" onclick="OnShowUserInfo(this,'<%#Eval("上传者") %>')"><%#Eval("上传者") %></a>
            </DataItemTemplate>
            <EditFormSettings Visible="False" />
        </dx:GridViewDataHyperLinkColumn>
        <dx:GridViewDataComboBoxColumn Caption="类别" FieldName="类别" VisibleIndex="1" 
            Width="15%">
            <PropertiesComboBox DataSourceID="SqlDataSource2" TextField="类别" 
                ValueField="类别">
            </PropertiesComboBox>
        </dx:GridViewDataComboBoxColumn>
        <dx:GridViewDataHyperLinkColumn Caption="文件名" FieldName="ID" ReadOnly="True" 
            VisibleIndex="2" Width="20%">
            <CellStyle HorizontalAlign="Left">
            </CellStyle>
            <EditFormSettings Visible="False" />
            <PropertiesHyperLinkEdit NavigateUrlFormatString="~/user/downloadfiles.aspx?id={0}" Target="_blank" 
                TextField="文件名">
                <Style HorizontalAlign="Left">
                </Style>
            </PropertiesHyperLinkEdit>
        </dx:GridViewDataHyperLinkColumn>
        <dx:GridViewDataMemoColumn Caption="描述" FieldName="描述" VisibleIndex="3" 
            Width="40%">
            <PropertiesMemoEdit NullDisplayText="无描述信息！">
            </PropertiesMemoEdit>
        </dx:GridViewDataMemoColumn>
        <dx:GridViewDataDateColumn Caption="上传日期" FieldName="上传日期" ReadOnly="True" 
            VisibleIndex="4" Width="10%">
            <EditFormSettings Visible="False" />
        </dx:GridViewDataDateColumn>
        <dx:GridViewDataTextColumn Caption="下载次数" FieldName="下载次数" ReadOnly="True" 
            VisibleIndex="5" Width="5%">
            <CellStyle HorizontalAlign="Center">
            </CellStyle>
            <EditFormSettings Visible="False" />
        </dx:GridViewDataTextColumn>
        <dx:GridViewCommandColumn Caption="编辑" VisibleIndex="6" Width="5%">
            <EditButton Visible="True">
            </EditButton>
        </dx:GridViewCommandColumn>
        <dx:GridViewCommandColumn Caption="删除" VisibleIndex="7" Width="5%">
            <DeleteButton Visible="True">
            </DeleteButton>
            <ClearFilterButton Visible="True">
            </ClearFilterButton>
        </dx:GridViewCommandColumn>
    </Columns>
    <SettingsText CommandCancel="取消" CommandDelete="删除" ConfirmDelete="确认要删除此资源吗？" 
        CommandEdit="编辑" CommandNew="添加" CommandUpdate="更新" EmptyDataRow="无数据" 
        CommandClearFilter="清空条件" />
    <SettingsBehavior ConfirmDelete="True" />
    <SettingsPager>
        <Summary Text="页 {0} 总 {1} ({2} 项)">
        </Summary>
    </SettingsPager>
    <SettingsEditing Mode="Inline" />
    <Settings ShowFilterRow="True" />
</dx:ASPxGridView>
<asp:SqlDataSource ID="SqlDataSource1" runat="server" 
    ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>" 
    DeleteCommand="DELETE FROM [file] WHERE [ID] = @ID" 
    InsertCommand="INSERT INTO [file] ([类别], [文件名], [描述], [上传日期], [下载次数], [上传者]) VALUES (@类别, @文件名, @描述, @上传日期, @下载次数, @上传者)" 
    SelectCommand="SELECT [类别], [文件名], [描述], [上传日期], [下载次数], [ID], [上传者] FROM [file] ORDER BY [上传日期] DESC" 
    UpdateCommand="UPDATE [file] SET [类别] = @类别, [文件名] = @文件名, [描述] = @描述, [上传日期] = @上传日期, [下载次数] = @下载次数, [上传者] = @上传者 WHERE [ID] = @ID" 
    SqlCacheDependency="shiti:file">
    <DeleteParameters>
        <asp:Parameter Name="ID" Type="Int32" />
    </DeleteParameters>
    <UpdateParameters>
        <asp:Parameter Name="类别" Type="String" />
        <asp:Parameter Name="文件名" Type="String" />
        <asp:Parameter Name="描述" Type="String" />
        <asp:Parameter Name="上传日期" Type="DateTime" />
        <asp:Parameter Name="下载次数" Type="Int32" />
        <asp:Parameter Name="上传者" Type="String" />
        <asp:Parameter Name="ID" Type="Int32" />
    </UpdateParameters>
    <InsertParameters>
        <asp:Parameter Name="类别" Type="String" />
        <asp:Parameter Name="文件名" Type="String" />
        <asp:Parameter Name="描述" Type="String" />
        <asp:Parameter Name="上传日期" Type="DateTime" />
        <asp:Parameter Name="下载次数" Type="Int32" />
        <asp:Parameter Name="上传者" Type="String" />
    </InsertParameters>
</asp:SqlDataSource>
<asp:SqlDataSource ID="SqlDataSource2" runat="server" 
    ConnectionString="<%$ ConnectionStrings:ShiTiConnectionString %>" 
    SelectCommand="SELECT [类别] FROM [filegroup]"></asp:SqlDataSource>
&nbsp;
<uc1:ShowUserInfo ID="ShowUserInfo1" runat="server" />
