<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.TTErrPage" %>
<!DOCTYPE html>
<html>
<head><title>Error</title></head>
<body>
<form id="frmErr" runat="server">
<div><asp:Label ID="lblErrMsg" runat="server" /></div>
<div><a href="/UI_Menu.aspx">Back to the menu</a></div>
</form>
</body>
</html>
