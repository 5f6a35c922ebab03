<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_MasterEntryForInvestment_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Master entry for investment</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_MasterEntryForInvestment_Add" runat="server">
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
<div><asp:Label ID="LADDAddress" runat="server" /> <input type="button" id="ADDAddress" runat="server" value="ADDAddress" /></div>
<div><asp:Label ID="LBTNInterestParameters" runat="server" /> <input type="button" id="BTNInterestParameters" runat="server" value="BTNInterestParameters" /> <asp:Label ID="VBTNInterestParameters" runat="server" /></div>
<div><asp:Label ID="LTTDDateOfIssue_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfIssue" runat="server" /> <asp:Label ID="VTTDDateOfIssue_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDateOfMaturity_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfMaturity" runat="server" /> <asp:Label ID="VTTDDateOfMaturity_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDateOfPurchase_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfPurchase" runat="server" /> <asp:Label ID="VTTDDateOfPurchase_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDTxnDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDTxnDate" runat="server" /> <asp:Label ID="VTTDTxnDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTNAmtOfInvestment" runat="server" /> <tt:TTtext ID="TTNAmtOfInvestment" runat="server" /> <asp:Label ID="VTTNAmtOfInvestment" runat="server" /></div>
<div><asp:Label ID="LTTNFaceValue" runat="server" /> <tt:TTtext ID="TTNFaceValue" runat="server" /> <asp:Label ID="VTTNFaceValue" runat="server" /></div>
<div><asp:Label ID="LTTNNoOfUnits" runat="server" /> <tt:TTtext ID="TTNNoOfUnits" runat="server" /> <asp:Label ID="VTTNNoOfUnits" runat="server" /></div>
<div><asp:Label ID="LTTNPrice" runat="server" /> <tt:TTtext ID="TTNPrice" runat="server" /> <asp:Label ID="VTTNPrice" runat="server" /></div>
<div><asp:Label ID="LTTNROI" runat="server" /> <tt:TTtext ID="TTNROI" runat="server" /> <asp:Label ID="VTTNROI" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="Find" /></div>
<div><asp:Label ID="LTXTNameOfSecurity" runat="server" /> <tt:TTtext ID="TXTNameOfSecurity" runat="server" /> <input type="button" id="TTFTXTNameOfSecurity" runat="server" value="Find" /> <asp:Label ID="VTXTNameOfSecurity" runat="server" /></div>
<div><asp:Label ID="LTXTNameOftheInstitution" runat="server" /> <tt:TTtext ID="TXTNameOftheInstitution" runat="server" /> <asp:Label ID="VTXTNameOftheInstitution" runat="server" /></div>
<div><asp:Label ID="LTXTPeriodInDays" runat="server" /> <tt:TTtext ID="TXTPeriodInDays" runat="server" /></div>
<div><asp:Label ID="LTXTPeriodInMonths" runat="server" /> <tt:TTtext ID="TXTPeriodInMonths" runat="server" /></div>
<div><asp:Label ID="LTXTPeriodInYears" runat="server" /> <tt:TTtext ID="TXTPeriodInYears" runat="server" /></div>
<div><asp:Label ID="LTXTGN_SecurityDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_PurchaseDetails" runat="server" /></div>
</div>
<table>
<tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="hidden" id="HDNHdnAddress" runat="server" />
<input type="hidden" id="HDNHdnAddressRead" runat="server" />
<input type="hidden" id="HDNintparameters" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
