<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="AJAXEnabledWebApplication1._Default" %>
<%@ Register Src="DataTextSearch.ascx" TagName="DataTextSearch" TagPrefix="uc1" %>
<!DOCTYPE html>
<html>
<head>
    <title>Color search</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <uc1:DataTextSearch ID="ColorSearchControl" runat="server" OnClickSubmit="true" HighlightResults="true" WaterMarktext="Type a color" />
        <asp:UpdatePanel ID="resultPanel" runat="server">
            <ContentTemplate>
                <asp:Label ID="ValueSelectedLbl" runat="server" /><br />
                <asp:Label ID="TextSelectedLbl" runat="server" />
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
