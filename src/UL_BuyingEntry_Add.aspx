<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_BuyingEntry_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Buying entry</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_BuyingEntry_Add" runat="server">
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
<div id="divDet" runat="server">
<div><asp:Label ID="LCBOFundType" runat="server" /> <asp:DropDownList ID="CBOFundType" runat="server" /> <asp:Label ID="VCBOFundType" runat="server" /></div>
<div><asp:Label ID="LCBOInvestmentType" runat="server" /> <asp:DropDownList ID="CBOInvestmentType" runat="server" /> <asp:Label ID="VCBOInvestmentType" runat="server" /></div>
<div><asp:Label ID="LCBOLockInType" runat="server" /> <asp:DropDownList ID="CBOLockInType" runat="server" /> <asp:Label ID="VCBOLockInType" runat="server" /></div>
<div><asp:Label ID="LTTDBuyDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDBuyDate" runat="server" /> <asp:Label ID="VTTDBuyDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDVoucherDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDVoucherDate" runat="server" /> <asp:Label ID="VTTDVoucherDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTNBrokerageamt" runat="server" /> <tt:TTtext ID="TTNBrokerageamt" runat="server" /> <asp:Label ID="VTTNBrokerageamt" runat="server" /></div>
<div><asp:Label ID="LTTNNAVPrice" runat="server" /> <tt:TTtext ID="TTNNAVPrice" runat="server" /> <asp:Label ID="VTTNNAVPrice" runat="server" /></div>
<div><asp:Label ID="LTTNNetRate" runat="server" /> <tt:TTtext ID="TTNNetRate" runat="server" /> <asp:Label ID="VTTNNetRate" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="Find" /></div>
<div><asp:Label ID="LTXTBankAccount" runat="server" /> <tt:TTtext ID="TXTBankAccount" runat="server" /> <asp:Label ID="VTXTBankAccount" runat="server" /></div>
<div><asp:Label ID="LTXTBroker" runat="server" /> <tt:TTtext ID="TXTBroker" runat="server" /> <asp:Label ID="VTXTBroker" runat="server" /></div>
<div><asp:Label ID="LTXTChequeNo" runat="server" /> <tt:TTtext ID="TXTChequeNo" runat="server" /> <asp:Label ID="VTXTChequeNo" runat="server" /></div>
<div><asp:Label ID="LTXTFundCode" runat="server" /> <tt:TTtext ID="TXTFundCode" runat="server" /> <input type="button" id="TTFTXTFundCode" runat="server" value="Find" /> <asp:TextBox ID="DTXTFundCode" runat="server" /></div>
<div><asp:Label ID="LTXTFundName" runat="server" /> <tt:TTtext ID="TXTFundName" runat="server" /></div>
<div><asp:Label ID="LTXTQuantity" runat="server" /> <tt:TTtext ID="TXTQuantity" runat="server" /> <asp:Label ID="VTXTQuantity" runat="server" /></div>
<div><asp:Label ID="LTXTStt" runat="server" /> <tt:TTtext ID="TXTStt" runat="server" AutoPostBack="true" /> <asp:Label ID="VTXTStt" runat="server" /></div>
<div><asp:Label ID="LTXTTotalValue" runat="server" /> <tt:TTtext ID="TXTTotalValue" runat="server" /> <asp:Label ID="VTXTTotalValue" runat="server" /></div>
<div><asp:Label ID="LTXTVoucherNo" runat="server" /> <tt:TTtext ID="TXTVoucherNo" runat="server" /> <asp:Label ID="VTXTVoucherNo" runat="server" /></div>
<div><asp:Label ID="LTXTGN_FundDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_VoucherDetails" runat="server" /></div>
</div>
<table>
<tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
