<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UI_OpenAttachmentRe_Val" %>
<form id="form1" runat="server">
</form>
