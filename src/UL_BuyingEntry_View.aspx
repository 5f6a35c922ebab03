<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_BuyingEntry_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Buying entry (view)</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_BuyingEntry_View" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div>
<input type="button" id="BtnParent" runat="server" value="Up" />
<input type="button" id="BtnClose" runat="server" value="Close" />
<input type="button" id="btnChildMnu" runat="server" value="Child menu" />
<input type="button" id="BtnHome" runat="server" value="Home" />
<input type="button" id="BtnLogout" runat="server" value="Sign out" />
<input type="button" id="BtnExit" runat="server" value="Exit" />
<input type="button" id="BtnHelp" runat="server" value="Help" />
</div>
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" />
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divKeyF" runat="server"></div>
<div><asp:Label ID="LTTDBuyDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDBuyDate" runat="server" /> <asp:Label ID="VTTDBuyDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTBankAccount" runat="server" /> <tt:TTtext ID="TXTBankAccount" runat="server" /></div>
<div><asp:Label ID="LTXTBroker" runat="server" /> <tt:TTtext ID="TXTBroker" runat="server" /></div>
<div><asp:Label ID="LTXTBrokerageamt" runat="server" /> <tt:TTtext ID="TXTBrokerageamt" runat="server" /></div>
<div><asp:Label ID="LTXTChequeNo" runat="server" /> <tt:TTtext ID="TXTChequeNo" runat="server" /></div>
<div><asp:Label ID="LTXTFundType" runat="server" /> <tt:TTtext ID="TXTFundType" runat="server" /></div>
<div><asp:Label ID="LTXTInvestmentType" runat="server" /> <tt:TTtext ID="TXTInvestmentType" runat="server" /></div>
<div><asp:Label ID="LTXTLockInType" runat="server" /> <tt:TTtext ID="TXTLockInType" runat="server" /></div>
<div><asp:Label ID="LTXTNAVPrice" runat="server" /> <tt:TTtext ID="TXTNAVPrice" runat="server" /></div>
<div><asp:Label ID="LTXTNetrate" runat="server" /> <tt:TTtext ID="TXTNetrate" runat="server" /></div>
<div><asp:Label ID="LTXTQuantity" runat="server" /> <tt:TTtext ID="TXTQuantity" runat="server" /></div>
<div><asp:Label ID="LTXTSTT" runat="server" /> <tt:TTtext ID="TXTSTT" runat="server" /></div>
<div><asp:Label ID="LTXTTotalValue" runat="server" /> <tt:TTtext ID="TXTTotalValue" runat="server" /></div>
<div><asp:Label ID="LTXTVoucherDate" runat="server" /> <tt:TTtext ID="TXTVoucherDate" runat="server" /></div>
<div><asp:Label ID="LTXTVoucherNo" runat="server" /> <tt:TTtext ID="TXTVoucherNo" runat="server" /></div>
<table>
<tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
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
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
