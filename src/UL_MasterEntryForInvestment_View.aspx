<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_MasterEntryForInvestment_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Master entry for investment (view)</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_MasterEntryForInvestment_View" runat="server">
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
<div><asp:Label ID="LBTNInterestParametes" runat="server" /> <input type="button" id="BTNInterestParametes" runat="server" value="BTNInterestParametes" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTAmtOfInvestment" runat="server" /> <tt:TTtext ID="TXTAmtOfInvestment" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfIssue" runat="server" /> <tt:TTtext ID="TXTDateOfIssue" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfMaturity" runat="server" /> <tt:TTtext ID="TXTDateOfMaturity" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfPurchase" runat="server" /> <tt:TTtext ID="TXTDateOfPurchase" runat="server" /></div>
<div><asp:Label ID="LTXTFaceValue" runat="server" /> <tt:TTtext ID="TXTFaceValue" runat="server" /></div>
<div><asp:Label ID="LTXTNameOfSecurity" runat="server" /> <tt:TTtext ID="TXTNameOfSecurity" runat="server" /></div>
<div><asp:Label ID="LTXTNameOftheInstitution" runat="server" /> <tt:TTtext ID="TXTNameOftheInstitution" runat="server" /></div>
<div><asp:Label ID="LTXTNoOfUnits" runat="server" /> <tt:TTtext ID="TXTNoOfUnits" runat="server" /></div>
<div><asp:Label ID="LTXTPeriodInDays" runat="server" /> <tt:TTtext ID="TXTPeriodInDays" runat="server" /></div>
<div><asp:Label ID="LTXTPeriodInMonths" runat="server" /> <tt:TTtext ID="TXTPeriodInMonths" runat="server" /></div>
<div><asp:Label ID="LTXTPeriodInYears" runat="server" /> <tt:TTtext ID="TXTPeriodInYears" runat="server" /></div>
<div><asp:Label ID="LTXTPrice" runat="server" /> <tt:TTtext ID="TXTPrice" runat="server" /></div>
<div><asp:Label ID="LTXTROI" runat="server" /> <tt:TTtext ID="TXTROI" runat="server" /></div>
<div><asp:Label ID="LTXTTxnDate" runat="server" /> <tt:TTtext ID="TXTTxnDate" runat="server" /></div>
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
<input type="hidden" id="HDNAddHdn" runat="server" />
<input type="hidden" id="HDNAddRdOnly" runat="server" />
<input type="hidden" id="HDNintparameters" runat="server" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
