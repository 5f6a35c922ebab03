<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_RefinanceClaimAcCrtn" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Refinance claim account creation</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmRefinanceClaimAcCrtn" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table>
<tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="tdMenuPath" runat="server"></td></tr>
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
<div><asp:Label ID="LTXTRefiID" runat="server" /> <tt:TTtext ID="TXTRefiID" runat="server" /> <input type="button" id="TTFTXTRefiID" runat="server" value="Find" /> <asp:TextBox ID="DTXTRefiID" runat="server" /> <asp:Label ID="VTXTRefiID" runat="server" /></div>
<div><asp:Label ID="LTXTRefiAcNum" runat="server" /> <tt:TTtext ID="TXTRefiAcNum" runat="server" /> <input type="button" id="TTFTXTRefiAcNum" runat="server" value="Find" /> <asp:TextBox ID="DTXTRefiAcNum" runat="server" /> <asp:Label ID="VTXTRefiAcNum" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTChequeNo" runat="server" Text="Cheque number" /> <tt:TTtext ID="TXTChequeNo" runat="server" /> <asp:Label ID="VTXTChequeNo" runat="server" /></div>
<div><asp:Label ID="LTTDChequeDt_TEXT" runat="server" Text="Cheque date" /> <ttd:TTDateWeb ID="TTDChequeDt" runat="server" /> <asp:Label ID="VTTDChequeDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTBorrw" runat="server" /> <asp:TextBox ID="TXTBorrw" runat="server" /></div>
<div><asp:Label ID="LTXTClaimAmt" runat="server" /> <asp:TextBox ID="TXTClaimAmt" runat="server" /></div>
<div><asp:Label ID="LTXTIntrFreq" runat="server" Text="Interest frequency" /> <asp:TextBox ID="TXTIntrFreq" runat="server" /></div>
<div><asp:Label ID="LTXTCatg" runat="server" /> <asp:TextBox ID="TXTCatg" runat="server" /></div>
<div><asp:Label ID="LTXTClaimNo" runat="server" /> <asp:TextBox ID="TXTClaimNo" runat="server" /></div>
<div><asp:Label ID="LTXTDisbAmt" runat="server" /> <asp:TextBox ID="TXTDisbAmt" runat="server" /></div>
<div><asp:Label ID="LTXTIntrPay" runat="server" Text="Interest pay" /> <asp:TextBox ID="TXTIntrPay" runat="server" /></div>
<div><asp:Label ID="LTXTTenr" runat="server" /> <asp:TextBox ID="TXTTenr" runat="server" /></div>
<div>Interest mode <asp:TextBox ID="IntrMode" runat="server" /></div>
<div>Claim Based <asp:DropDownList ID="CBOClaimBased" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div><asp:Label ID="LTXTIntrRt" runat="server" /> <asp:TextBox ID="TXTIntrRt" runat="server" /></div>
<div><asp:Label ID="LTXTIntrMode" runat="server" Text="Interest mode" /> <asp:TextBox ID="TXTIntrMode" runat="server" /></div>
<div><asp:Label ID="LTXTIntrCalc" runat="server" /> <asp:TextBox ID="TXTIntrCalc" runat="server" /></div>
<div>Disbursed on <ttd:TTDateWeb ID="TTDDisbDt" runat="server" /></div>
<div>Start date <ttd:TTDateWeb ID="TTDStartDt" runat="server" /></div>
<div>Maturity date <ttd:TTDateWeb ID="TTDMatDt" runat="server" /></div>
<div><asp:Label ID="LTXTEId" runat="server" Text="Eligibility ID" /> <asp:TextBox ID="TXTEId" runat="server" /></div>
<div><asp:Label ID="LTXTEAppliPrd" runat="server" Text="Applicable product" /> <asp:TextBox ID="TXTEAppliPrd" runat="server" /></div>
<div>Int Freq <asp:DropDownList ID="CBOIntFreq" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div>Interest pay mode <asp:DropDownList ID="CBOIntPay" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div>Int Calc <asp:DropDownList ID="CBOIntCalc" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div>Intmode <asp:DropDownList ID="CBOIntmode" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div><asp:Label ID="LCBOPrinrepay" runat="server" /> <asp:DropDownList ID="CBOPrinrepay" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div><asp:Label ID="LTXTRefiOS" runat="server" /> <asp:TextBox ID="TXTRefiOS" runat="server" /></div>
<div><asp:Label ID="LTXTNarr" runat="server" /> <asp:TextBox ID="TXTNarr" runat="server" /></div>
<div><asp:Label ID="LTXTSecOS" runat="server" /> <asp:TextBox ID="TXTSecOS" runat="server" /></div>
<div><asp:Label ID="VCBOPurpose" runat="server" /></div>
<div><asp:Label ID="LTTDBusnDt_TEXT" runat="server" Text="Business date" /></div>
<div><asp:Button ID="BtnEligibility" runat="server" /></div>
<div><asp:Button ID="BtnAcctDetls" runat="server" /></div>
<div><asp:GridView ID="EGrid" runat="server" /></div>
<div><asp:GridView ID="AcctGrid" runat="server" /></div>
<div><asp:Panel ID="PEligible" runat="server" /></div>
<div><asp:Panel ID="PAcctDetl" runat="server" /></div>
<div><wel:Grid ID="GRDAPrdDet" runat="server" /></div>
<div><input type="button" id="BTNClaimProcess" runat="server" value="Process claim" /></div>
<div><asp:GridView ID="gridclaim" runat="server" /></div>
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
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNEMI" runat="server" />
<input type="hidden" id="HDNTENR" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
