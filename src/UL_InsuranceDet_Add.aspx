<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_InsuranceDet_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Insurance details</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_InsuranceDet_Add" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<div><asp:Xml ID="Xml1" runat="server" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divKeyF" runat="server">
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTAgentID" runat="server" /> <tt:TTtext ID="TXTFileNo" runat="server" /> <input type="button" id="TTFTXTfileno" runat="server" value="Find" /> <asp:TextBox ID="DTXTAgentID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTAgentName" runat="server" /> <tt:TTtext ID="TXTCusName" runat="server" /> <input type="button" id="TTFTXTAgentID" runat="server" value="Find" /></div>
<div><asp:Label ID="LDOSanction" runat="server" /> <ttd:TTDateWeb ID="TTDDOSan" runat="server" /></div>
<div><asp:Label ID="LTXTSanctioamt" runat="server" /> <tt:TTtext ID="TXTLnSancAmt" runat="server" /></div>
<div><asp:Label ID="LTXTPropnm" runat="server" /> <tt:TTtext ID="TXTPropindName" runat="server" /></div>
<div><asp:Label ID="LTXTInsrnclif" runat="server" /></div>
<div><asp:Label ID="LTXTInsfor" runat="server" /> <tt:TTtext ID="TXTInsforL" runat="server" /></div>
<div><asp:Label ID="LTXTInswith" runat="server" /> <tt:TTtext ID="TXTInswthL" runat="server" /></div>
<div><asp:Label ID="LTXTPlcNo" runat="server" /> <tt:TTtext ID="TXTPlcNoL" runat="server" /></div>
<div><asp:Label ID="LTXTPlcMatDt" runat="server" /> <ttd:TTDateWeb ID="TTDPlcMatDtL" runat="server" /></div>
<div><asp:Label ID="LTXTMATAMT" runat="server" /> <tt:TTtext ID="TXTPlcMatAmtL" runat="server" /></div>
<div><asp:Label ID="LTXTVALDT" runat="server" /> <ttd:TTDateWeb ID="TTDValdtL" runat="server" /></div>
<div><asp:Label ID="LTXTPreAmt" runat="server" /> <tt:TTtext ID="TXTPreamtL" runat="server" /></div>
<div><asp:Label ID="LTXTLstPaidDt" runat="server" /> <ttd:TTDateWeb ID="TTDLstPaiddtl" runat="server" /> <tt:TTtext ID="TXTLstpaidamtL" runat="server" /></div>
<div><asp:Label ID="LTXTOthDet" runat="server" /> <tt:TTtext ID="TXTOthDetL" runat="server" /></div>
<div><asp:Label ID="LTXTINSProp" runat="server" /></div>
<div><asp:Label ID="LTXTInsforp" runat="server" /> <tt:TTtext ID="TXTInsforP" runat="server" /></div>
<div><asp:Label ID="LTXTInswithp" runat="server" /> <tt:TTtext ID="TXTInswthP" runat="server" /></div>
<div><asp:Label ID="LTXTPlcNop" runat="server" /> <tt:TTtext ID="TXTPlcNoP" runat="server" /></div>
<div><asp:Label ID="LTXTMATDT" runat="server" /> <ttd:TTDateWeb ID="TTDPlcMatDtP" runat="server" /></div>
<div><asp:Label ID="LTXTMATamtp" runat="server" /> <tt:TTtext ID="TXTPlcMatAmtP" runat="server" /></div>
<div><asp:Label ID="LTXTVALDTp" runat="server" /> <ttd:TTDateWeb ID="TTDValdtP" runat="server" /> <asp:Label ID="VTTDValdtP_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTPreAmtp" runat="server" /> <tt:TTtext ID="TXTPreamtP" runat="server" /></div>
<div><asp:Label ID="LTTDLstDtp" runat="server" /> <ttd:TTDateWeb ID="TTDLstPaiddtP" runat="server" /> <asp:Label ID="VTTDLstpaidP_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTOthdetp" runat="server" /> <tt:TTtext ID="TXTOthDetP" runat="server" /></div>
<div><asp:Label ID="LTXTCommisnAmt" runat="server" /> <tt:TTtext ID="TXTCommisnAmt" runat="server" /></div>
<div><tt:TTtext ID="TXTConstCode" runat="server" /></div>
<div><asp:Label ID="LTXTFY4" runat="server" /> <asp:Label ID="LTXTFY5" runat="server" /> <asp:Label ID="LTXTFY6" runat="server" /></div>
</div>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="hidden" id="HdnErrMsgTxt" runat="server" />
<input type="hidden" id="HdnMenuID" runat="server" />
<input type="hidden" id="HdnScreenID" runat="server" />
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="hdndt" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HDNDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
</form>
</body>
</html>
