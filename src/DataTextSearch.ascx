<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="DataTextSearch.ascx.vb" Inherits="AJAXEnabledWebApplication1.DataTextSearch" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="cc1" %>
<script type="text/javascript">
    // Marks in each suggestion the part that matches the typed text, anywhere and ignoring case, as
    // the service matches. The mark is a child of the item, which keeps its value.
    function ClientPopulated(source, e) {
        var typed = source.get_element().value.toUpperCase();
        var items = source.get_completionList().childNodes;
        for (var i = 0; i < items.length; i++) {
            var text = items[i].firstChild.nodeValue;
            var at = text.toUpperCase().indexOf(typed);
            if (!typed || at < 0) continue;
            var mark = document.createElement('b');
            mark.appendChild(document.createTextNode(text.substr(at, typed.length)));
            items[i].innerHTML = '';
            items[i].appendChild(document.createTextNode(text.substr(0, at)));
            items[i].appendChild(mark);
            items[i].appendChild(document.createTextNode(text.substr(at + typed.length)));
        }
    }
</script>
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
