<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_GOIInvestments_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Government investments</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_GOIInvestments_Add" runat="server">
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
<div><asp:Label ID="LTTDDateIssue_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateIssue" runat="server" /> <asp:Label ID="VTTDDateIssue_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDateMaturity_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateMaturity" runat="server" /> <asp:Label ID="VTTDDateMaturity_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDatePurchase_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDatePurchase" runat="server" /> <asp:Label ID="VTTDDatePurchase_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTAccruedINT" runat="server" /> <tt:TTtext ID="TXTAccruedINT" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="Find" /></div>
<div><asp:Label ID="LTXTAcctIntbal" runat="server" /> <tt:TTtext ID="TXTAcctIntbal" runat="server" /></div>
<div><asp:Label ID="LTXTAmountInvestment" runat="server" /> <tt:TTtext ID="TXTAmountInvestment" runat="server" /></div>
<div><asp:Label ID="LTXTBookValue" runat="server" /> <tt:TTtext ID="TXTBookValue" runat="server" /></div>
<div><asp:Label ID="LTXTCostPrice" runat="server" /> <tt:TTtext ID="TXTCostPrice" runat="server" /></div>
<div><asp:Label ID="LTXTCredAMT" runat="server" /> <tt:TTtext ID="TXTCredAMT" runat="server" /></div>
<div><asp:Label ID="LTXTFaceValue" runat="server" /> <tt:TTtext ID="TXTFaceValue" runat="server" /> <asp:Label ID="VTXTFaceValue" runat="server" /></div>
<div><asp:Label ID="LTXTInterestmod" runat="server" /> <tt:TTtext ID="TXTInterestmod" runat="server" /></div>
<div><asp:Label ID="LTXTInvestcat" runat="server" /> <tt:TTtext ID="TXTInvestcat" runat="server" /></div>
<div><asp:Label ID="LTXTJournalvoc" runat="server" /> <tt:TTtext ID="TXTJournalvoc" runat="server" /></div>
<div><asp:Label ID="LTXTNameSecurity" runat="server" /> <tt:TTtext ID="TXTNameSecurity" runat="server" /></div>
<div><asp:Label ID="LTXTNoUnits" runat="server" /> <tt:TTtext ID="TXTNoUnits" runat="server" /></div>
<div><asp:Label ID="LTXTPremiumAMT" runat="server" /> <tt:TTtext ID="TXTPremiumAMT" runat="server" /></div>
<div><asp:Label ID="LTXTPurchasePrice" runat="server" /> <tt:TTtext ID="TXTPurchasePrice" runat="server" /> <asp:Label ID="VTXTPurchasePrice" runat="server" /></div>
</div>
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
