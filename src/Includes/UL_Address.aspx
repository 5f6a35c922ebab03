<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Address" %>
<%-- The address dialog the screens open with showModalDialog (code: Includes/UL_Address.aspx.vb). --%>
<!DOCTYPE html>
<html>
<head><title>Address</title>
<base target="_self" />
<script type="text/javascript">
// dialogArguments: str, the address as data-set XML (one row; "" for none), strtag "Y": read only.
// returnValue.str: the address as data-set XML, or str as given when the dialog is cancelled.
var objAddArg = window.dialogArguments || { str: '', strtag: '' };
var arrAddFld = ['Addr1', 'Addr2', 'Addr3', 'City', 'State', 'Pincode'];
function FnAddrLoad() {
    var objRow = null;
    if (objAddArg.str) objRow = new DOMParser().parseFromString(objAddArg.str, 'text/xml').documentElement.firstElementChild;
    for (var i = 0; i < arrAddFld.length; i++) {
        var objNode = objRow ? objRow.getElementsByTagName(arrAddFld[i])[0] : null;
        var objTxt = document.getElementById('TXT' + arrAddFld[i]);
        objTxt.value = objNode ? objNode.textContent : (objRow && objRow.getAttribute(arrAddFld[i])) || '';
        objTxt.readOnly = (objAddArg.strtag == 'Y');
    }
    document.getElementById('btnOK').disabled = (objAddArg.strtag == 'Y');
    window.returnValue = { str: objAddArg.str };
}
function FnAddrOK() {
    var objDoc = document.implementation.createDocument('', 'NewDataSet', null);
    var objRow = objDoc.documentElement.appendChild(objDoc.createElement('Table'));
    for (var i = 0; i < arrAddFld.length; i++) {
        objRow.appendChild(objDoc.createElement(arrAddFld[i])).textContent = document.getElementById('TXT' + arrAddFld[i]).value;
    }
    window.returnValue = { str: new XMLSerializer().serializeToString(objDoc) };
    window.close();
}
function FnAddrCancel() {
    window.returnValue = { str: objAddArg.str };
    window.close();
}
</script>
</head>
<body>
<form id="frmAddress" runat="server">
<div><asp:Label ID="LTXTAddr1" runat="server" /> <asp:TextBox ID="TXTAddr1" runat="server" MaxLength="60" /></div>
<div><asp:Label ID="LTXTAddr2" runat="server" /> <asp:TextBox ID="TXTAddr2" runat="server" MaxLength="60" /></div>
<div><asp:Label ID="LTXTAddr3" runat="server" /> <asp:TextBox ID="TXTAddr3" runat="server" MaxLength="60" /></div>
<div><asp:Label ID="LTXTCity" runat="server" /> <asp:TextBox ID="TXTCity" runat="server" MaxLength="40" /></div>
<div><asp:Label ID="LTXTState" runat="server" /> <asp:TextBox ID="TXTState" runat="server" MaxLength="40" /></div>
<div><asp:Label ID="LTXTPincode" runat="server" /> <asp:TextBox ID="TXTPincode" runat="server" MaxLength="10" /></div>
<div><input type="button" id="btnOK" value="OK" onclick="FnAddrOK();" /> <input type="button" id="btnCancel" value="Cancel" onclick="FnAddrCancel();" /></div>
</form>
</body>
</html>
