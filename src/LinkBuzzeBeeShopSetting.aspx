<%@ Page AutoEventWireup="false" CodeBehind="LinkBuzzeBeeShopSetting.aspx.vb" Inherits="LinkOtherSystem_LinkBuzzeBeeShopSetting" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>BuzzeBees Shop Setting</title>
</head>
<body>
    <form id="mainForm" runat="server">
    <div id="showContent" runat="server">
        <h3><asp:Label ID="lblHeader" runat="server" /></h3>
        <a href="javascript:history.back()"><asp:Label ID="lblGoBack" runat="server" /></a>
        <div id="dvUpdateText" runat="server"></div>
        <div id="dvErrorMsg" runat="server"></div>
        <table>
            <tr>
                <th><asp:Label ID="lblShopID" runat="server" /></th>
                <th><asp:Label ID="lblShopName" runat="server" /></th>
                <th><asp:Label ID="lblBuzzeBeeBranchID" runat="server" /></th>
            </tr>
            <tbody id="dvShopSetting" runat="server"></tbody>
        </table>
        <asp:Button ID="cmdSubmit" runat="server" />
    </div>
    </form>
</body>
</html>
