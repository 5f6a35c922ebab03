<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_SuplBillUpdation_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Supplementary bill updation</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmSuplBillUpdation" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table>
<tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td id="tdMenuPath" runat="server"></td></tr>
</table>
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
<div id="divKeyF" runat="server">
<div><asp:Label ID="LTXTBranchID" runat="server" /> <tt:TTtext ID="TXTBranchID" runat="server" /> <input type="button" id="TTFTXTBranchID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBranchID" runat="server" /> <asp:Label ID="VTXTBranchID" runat="server" /></div>
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpNo" runat="server" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
<div><asp:Label ID="LTXTYear" runat="server" /> <tt:TTtext ID="TXTYear" runat="server" /> <asp:Label ID="VTXTYear" runat="server" /></div>
<div><asp:Label ID="LCBOMonth" runat="server" /> <asp:DropDownList ID="CBOMonth" runat="server" /> <asp:Label ID="VCBOMonth" runat="server" /></div>
<div><asp:Label ID="LTXTDesig" runat="server" /> <tt:TTtext ID="TXTDesig" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTTCAdhocInt" runat="server" /> <tt:TTtext ID="TTCAdhocInt" runat="server" /></div>
<div><asp:Label ID="LTTCCashAllow" runat="server" /> <tt:TTtext ID="TTCCashAllow" runat="server" /></div>
<div><asp:Label ID="LTTCCCA" runat="server" /> <tt:TTtext ID="TTCCCA" runat="server" /></div>
<div><asp:Label ID="LTTCConveyAllow" runat="server" /> <tt:TTtext ID="TTCConveyAllow" runat="server" /></div>
<div><asp:Label ID="LTTCDeputAllow" runat="server" /> <tt:TTtext ID="TTCDeputAllow" runat="server" /></div>
<div><asp:Label ID="LTTCGradPay" runat="server" /> <tt:TTtext ID="TTCGradPay" runat="server" /></div>
<div><asp:Label ID="LTTCHillAllow" runat="server" /> <tt:TTtext ID="TTCHillAllow" runat="server" /></div>
<div><asp:Label ID="LTTCHRA" runat="server" /> <tt:TTtext ID="TTCHRA" runat="server" /></div>
<div><asp:Label ID="LTTCNewsAllow" runat="server" /> <tt:TTtext ID="TTCNewsAllow" runat="server" /></div>
<div><asp:Label ID="LTTCSplAllow" runat="server" /> <tt:TTtext ID="TTCSplAllow" runat="server" /></div>
<div><asp:Label ID="LTTCSpPay" runat="server" /> <tt:TTtext ID="TTCSpPay" runat="server" /></div>
<div><asp:Label ID="LTTCWashAllow" runat="server" /> <tt:TTtext ID="TTCWashAllow" runat="server" /></div>
<div><asp:Label ID="LTTCBasic" runat="server" /> <tt:TTtext ID="TTCBasic" runat="server" /></div>
<div><asp:Label ID="LTTCDA" runat="server" /> <tt:TTtext ID="TTCDA" runat="server" /></div>
<div><asp:Label ID="LTTCTotEar" runat="server" /> <tt:TTtext ID="TTCTotEar" runat="server" /></div>
<div><asp:Label ID="LTTCPf" runat="server" /> <tt:TTtext ID="TTCPf" runat="server" /></div>
<div><asp:Label ID="LTTCGrpIns" runat="server" /> <tt:TTtext ID="TTCGrpIns" runat="server" /></div>
<div><asp:Label ID="LTTCRecDep" runat="server" /> <tt:TTtext ID="TTCRecDep" runat="server" /></div>
<div><asp:Label ID="LTTCVolPF" runat="server" /> <tt:TTtext ID="TTCVolPF" runat="server" /></div>
<div><asp:Label ID="LTTCLIC" runat="server" /> <tt:TTtext ID="TTCLIC" runat="server" /></div>
<div><asp:Label ID="LTTCCompLoan" runat="server" /> <tt:TTtext ID="TTCCompLoan" runat="server" /></div>
<div><asp:Label ID="LTTCIncTax" runat="server" /> <tt:TTtext ID="TTCIncTax" runat="server" /></div>
<div><asp:Label ID="LTTCProfTAX" runat="server" /> <tt:TTtext ID="TTCProfTAX" runat="server" /></div>
<div><asp:Label ID="LTTCFestAdv" runat="server" /> <tt:TTtext ID="TTCFestAdv" runat="server" /></div>
<div><asp:Label ID="LTTCSSLPrin" runat="server" /> <tt:TTtext ID="TTCSSLPrin" runat="server" /></div>
<div><asp:Label ID="LTTCSSLInt" runat="server" /> <tt:TTtext ID="TTCSSLInt" runat="server" /></div>
<div><asp:Label ID="LTTCSSLPrin2" runat="server" /> <tt:TTtext ID="TTCSSLPrin2" runat="server" /></div>
<div><asp:Label ID="LTTCSSLInt2" runat="server" /> <tt:TTtext ID="TTCSSLInt2" runat="server" /></div>
<div><asp:Label ID="LTTCHBA1" runat="server" /> <tt:TTtext ID="TTCHBA1" runat="server" /></div>
<div><asp:Label ID="LTTCHBA2" runat="server" /> <tt:TTtext ID="TTCHBA2" runat="server" /></div>
<div><asp:Label ID="LTTCHBA3" runat="server" /> <tt:TTtext ID="TTCHBA3" runat="server" /></div>
<div><asp:Label ID="LTTCNetPay" runat="server" /> <tt:TTtext ID="TTCNetPay" runat="server" /></div>
<div><asp:Label ID="LTTCTotDedu" runat="server" /> <tt:TTtext ID="TTCTotDedu" runat="server" /></div>
<div><asp:Label ID="LTXTHORmrk" runat="server" /> <tt:TTtext ID="TXTHORmrk" runat="server" /></div>
<div><asp:Label ID="LTXTBRRmrk" runat="server" /> <tt:TTtext ID="TXTBRRmrk" runat="server" /></div>
<div><asp:Label ID="LTTCHBA4" runat="server" /> <tt:TTtext ID="TTCHBA4" runat="server" /></div>
<div><asp:Label ID="LTTCHBAInt" runat="server" /> <tt:TTtext ID="TTCHBAInt" runat="server" /></div>
<div><asp:Label ID="LTTCVechAdv" runat="server" /> <tt:TTtext ID="TTCVechAdv" runat="server" /></div>
<div><asp:Label ID="LTTCScrInt" runat="server" /> <tt:TTtext ID="TTCScrInt" runat="server" /></div>
<div><asp:Label ID="LTTCRHFL" runat="server" /> <tt:TTtext ID="TTCRHFL" runat="server" /></div>
<div><asp:Label ID="LTTCCarAdv" runat="server" /> <tt:TTtext ID="TTCCarAdv" runat="server" /></div>
<div><asp:Label ID="LTTCCarInt" runat="server" /> <tt:TTtext ID="TTCCarInt" runat="server" /></div>
<div><asp:Label ID="LTXTGLother4" runat="server" /> <tt:TTtext ID="TXTGLother4" runat="server" /></div>
<div><asp:Label ID="LTTCOtherRec4" runat="server" /> <tt:TTtext ID="TTCOtherRec4" runat="server" /></div>
<div><asp:Label ID="LTXTGLother3" runat="server" /> <tt:TTtext ID="TXTGLother3" runat="server" /></div>
<div><asp:Label ID="LTTCOtherRec3" runat="server" /> <tt:TTtext ID="TTCOtherRec3" runat="server" /></div>
<div><asp:Label ID="LTXTGLother2" runat="server" /> <tt:TTtext ID="TXTGLother2" runat="server" /></div>
<div><asp:Label ID="LTTCOtherRec2" runat="server" /> <tt:TTtext ID="TTCOtherRec2" runat="server" /></div>
<div><asp:Label ID="LTXTGLother1" runat="server" /> <tt:TTtext ID="TXTGLother1" runat="server" /></div>
<div><asp:Label ID="LTTCOtherRec" runat="server" /> <tt:TTtext ID="TTCOtherRec" runat="server" /></div>
<div><asp:Label ID="LTTCQuarters" runat="server" /> <tt:TTtext ID="TTCQuarters" runat="server" /></div>
<div><asp:Label ID="LTTCCompLoanInt" runat="server" /> <tt:TTtext ID="TTCCompLoanInt" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Earnings" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Deductions" runat="server" /></div>
<div><asp:Label ID="Label1" runat="server" /></div>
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
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
