<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Image" %>
<!DOCTYPE html>
<html>
<head><title>Customer images</title></head>
<body>
<form id="frmImage" runat="server" enctype="multipart/form-data">
<asp:Literal ID="LITImages" runat="server" EnableViewState="false" />
<div><input type="file" id="FILImage" runat="server" accept="image/*" /> <asp:Button ID="btnUpload" runat="server" Text="Upload" /></div>
<div><asp:Label ID="LBLMsg" runat="server" EnableViewState="false" /></div>
<div><input type="button" value="Close" onclick="window.close();" /></div>
</form>
</body>
</html>
