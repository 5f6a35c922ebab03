<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UI_Menu" %>
<!DOCTYPE html>
<html>
<head><title>Menu</title></head>
<body>
<form id="frmMenu" runat="server">
<asp:BulletedList ID="blMenu" runat="server" DisplayMode="HyperLink" />
</form>
</body>
</html>
