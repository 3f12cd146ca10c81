<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="DataTextSearch.ascx.vb" Inherits="AJAXEnabledWebApplication1.DataTextSearch" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="cc1" %>
<asp:UpdatePanel ID="TextSearchPanel" runat="server">
    <ContentTemplate>
        <asp:Panel ID="SearchPanel" runat="server">
            <div id="BoxFrame" runat="server">
                <asp:TextBox ID="SBox" runat="server" />
                <cc1:TextBoxWatermarkExtender ID="textPrompt" runat="server" TargetControlID="SBox" />
                <asp:Button ID="subBtn" runat="server" OnClick="SelectAction" style="display:none" />
                <asp:Panel ID="myPanel" runat="server" />
                <cc1:AutoCompleteExtender ID="autoComplete1" runat="server" TargetControlID="SBox" ServicePath="ListSearch.asmx" />
                <asp:HiddenField ID="HiddenControlID" runat="server" />
            </div>
        </asp:Panel>
    </ContentTemplate>
</asp:UpdatePanel>
