<%@ Page AutoEventWireup="false" CodeBehind="passwords_handshake_declined.aspx.vb" Inherits="passwords_handshake_declined" %>
<%@ Register TagPrefix="telerik" Namespace="Telerik.Web.UI" Assembly="Telerik.Web.UI" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <title>Handshake Request Declined</title>
    <asp:Literal ID="litHead" runat="server" />
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server" />
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
        <telerik:RadAjaxPanel ID="MainPanel" runat="server">
            <asp:Image ID="Image2" runat="server" ImageUrl="blank.png" />
            <p>This handshake request was declined.</p>
            <asp:LinkButton ID="RadButton1" runat="server" Text="Close" OnClientClick="window.close(); return false;" />
        </telerik:RadAjaxPanel>
    </form>
</body>
</html>
