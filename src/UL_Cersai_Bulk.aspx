<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Cersai_Bulk" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Bulk registration upload</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmCersaiBulk" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table>
<tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="tdMenuPath" runat="server"></td></tr>
</table>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" />
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divKeyF" runat="server">
<div><asp:Label ID="LCBOPurpose" runat="server" /> <asp:DropDownList ID="CBOPurpose" runat="server" /> <asp:TextBox ID="DCBOPurpose" runat="server" /> <asp:Label ID="VCBOPurpose" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LFILFilePath" runat="server" /> <input type="file" id="FILFilePath" runat="server" /></div>
<div><asp:FileUpload ID="Fil_ECS1" runat="server" /> <input type="button" id="BTNBtnSubmit" runat="server" value="Upload" /></div>
<div><ttd:TTDateWeb ID="TTDValuedt" runat="server" /> <input type="button" id="BTNBtnGen" runat="server" value="Generate" /></div>
</div>
<table>
<tr><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="hidden" id="HdnErrMsgTxt" runat="server" />
<input type="hidden" id="HdnMenuID" runat="server" />
<input type="hidden" id="HdnScreenID" runat="server" />
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="hdndt" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
