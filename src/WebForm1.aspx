<%@ Page AutoEventWireup="false" Inherits="NewMsgBoxAsp.WebForm1" %>
<!DOCTYPE html>
<html>
<head>
    <title>WebForm1</title>
    <link rel="icon" href="data:," />
</head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:PlaceHolder ID="PlaceHolder1" runat="server"></asp:PlaceHolder>
        <asp:Button ID="Button1" runat="server" Text="Show Message Box"></asp:Button>
        <asp:Panel ID="Panel1" runat="server"></asp:Panel>
        <asp:Button ID="Button2" runat="server" Text="Button2"></asp:Button>
        <asp:Button ID="Button3" runat="server" Text="Button3"></asp:Button>
        <asp:Panel ID="Panel2" runat="server"></asp:Panel>
    </form>
</body>
</html>
