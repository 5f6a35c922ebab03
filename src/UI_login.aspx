<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UI_login" %>
<%-- A plain stand-in for the sign-in service (code: Shell/UI_login.vb). --%>
<!DOCTYPE html>
<html>
<head><title>Sign in</title></head>
<body>
<form id="frmLogin" runat="server">
<div>User id <asp:TextBox ID="txtUsrId" runat="server" /></div>
<div>Password <asp:TextBox ID="txtPwd" runat="server" TextMode="Password" /></div>
<div><asp:Button ID="btnLogin" runat="server" Text="Sign in" /></div>
<div><asp:Label ID="lblMsg" runat="server" /></div>
</form>
</body>
</html>
