<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Claim_Reject" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Refinance claim, reject</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmClaim_Reject" runat="server">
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
<div><asp:Label ID="LTXTRefiId" runat="server" Text="Refinance ID" /> <tt:TTtext ID="TXTRefiId" runat="server" /> <input type="button" id="TTFTXTRefiId" runat="server" value="Find" /> <asp:TextBox ID="DTXTRefiId" runat="server" /> <asp:Label ID="VTXTRefiId" runat="server" /></div>
<div><asp:Label ID="LTXTRefiAc" runat="server" Text="Refinance account" /> <tt:TTtext ID="TXTRefiAc" runat="server" /> <input type="button" id="TTFTXTRefiAc" runat="server" value="Find" /> <asp:TextBox ID="DTXTRefiAc" runat="server" /> <asp:Label ID="VTXTRefiAc" runat="server" /></div>
<div><asp:Label ID="LTXTClaimNo" runat="server" Text="Claim number" /> <asp:TextBox ID="TXTClaimNo" runat="server" /> <input type="button" id="TTFTXTClaimNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTClaimNo" runat="server" /></div>
<div><asp:Label ID="LTXTEligiId" runat="server" Text="Eligibility ID" /> <asp:TextBox ID="TXTEligiId" runat="server" /></div>
<div>As on date <ttd:TTDateWeb ID="TTDAsonDate" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTChequeNo" runat="server" Text="Cheque number" /> <tt:TTtext ID="TXTChequeNo" runat="server" /> <asp:Label ID="VTXTChequeNo" runat="server" /></div>
<div><asp:Label ID="LCBOPurpose" runat="server" Text="Purpose" /> <asp:DropDownList ID="CBOPurpose" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList> <asp:Label ID="VCBOPurpose" runat="server" /></div>
<div><asp:Label ID="LTTDChequeDt_TEXT" runat="server" Text="Cheque date" /> <ttd:TTDateWeb ID="TTDChequeDt" runat="server" /> <asp:Label ID="VTTDChequeDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTClaimAmt" runat="server" Text="Claim amount" /> <asp:TextBox ID="TXTClaimAmt" runat="server" /></div>
<div><asp:Label ID="LTXTContPersn" runat="server" Text="Contact person" /> <asp:TextBox ID="TXTContPersn" runat="server" /></div>
<div><asp:Label ID="LTXTEmail" runat="server" Text="Email ID" /> <asp:TextBox ID="TXTEmail" runat="server" /></div>
<div>Total amount <asp:TextBox ID="TTNTotAmt" runat="server" /></div>
<div><asp:TextBox ID="TotDisb" runat="server" /></div>
<div><asp:Label ID="LTXTMbl" runat="server" Text="Telephone" /> <asp:TextBox ID="TXTMbl" runat="server" /></div>
<div><asp:Label ID="LTXTTotDisb" runat="server" Text="Total amount disbursed" /> <asp:TextBox ID="TXTTotDisb" runat="server" /></div>
<div><asp:Label ID="LTXTTotOutstng" runat="server" Text="Total outstanding" /> <asp:TextBox ID="TXTTotOutstng" runat="server" /></div>
<div><asp:Label ID="LTTDBusnDt_TEXT" runat="server" Text="Business date" /> <ttd:TTDateWeb ID="TTDBusnDt" runat="server" /></div>
<div><asp:Label ID="LTXTEId" runat="server" Text="Eligibility ID" /> <asp:TextBox ID="TXTEId" runat="server" /></div>
<div><asp:Label ID="LTXTEAppliPrd" runat="server" Text="Applicable product" /> <asp:TextBox ID="TXTEAppliPrd" runat="server" /> <input type="button" id="TTFTXTEAppliPrd" runat="server" value="Find" /> <asp:TextBox ID="DTXTEAppliPrd" runat="server" /></div>
<div>CDb Field <asp:DropDownList ID="CBOCDbField" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div>Condtn <asp:DropDownList ID="CBOCondtn" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div>Priority <asp:DropDownList ID="CBOPriority" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /></asp:DropDownList></div>
<div><asp:Label ID="VTTAsonDate_TEXT" runat="server" /></div>
<div><asp:Button ID="BtnEligibility" runat="server" /></div>
<div><asp:Button ID="BtnAcctDetls" runat="server" /></div>
<div><asp:GridView ID="EGrid" runat="server" /></div>
<div><asp:GridView ID="gridclaim" runat="server" /></div>
<div><asp:DataGrid ID="gridclaimdet" runat="server" AutoGenerateColumns="false">
<Columns>
<asp:BoundColumn DataField="BRID" HeaderText="Branch" /><asp:BoundColumn DataField="CUSID" HeaderText="Borrower" /><asp:BoundColumn DataField="ACCTID" HeaderText="Account" />
<asp:BoundColumn DataField="SANCAMT" HeaderText="Claim amount" /><asp:BoundColumn DataField="DISBAMT" HeaderText="Availed" /><asp:BoundColumn DataField="OSAMT" HeaderText="Outstanding" />
<asp:BoundColumn DataField="Totos" HeaderText="Total outstanding" />
<asp:TemplateColumn HeaderText="Reject"><ItemTemplate><asp:DropDownList ID="drpdwnclaim" runat="server"><asp:ListItem>No</asp:ListItem><asp:ListItem>Yes</asp:ListItem></asp:DropDownList></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="Rejected" HeaderText="Rejected" />
</Columns>
</asp:DataGrid></div>
<div><asp:Panel ID="PEligible" runat="server" /></div>
<div><asp:Panel ID="PAcctDetl" runat="server" /></div>
<div><wel:Grid ID="GRDAPrdDet" runat="server" /></div>
<div><input type="button" id="BTNClaimProcess_new" runat="server" value="Claim details" /></div>
</div>
<table>
<tr><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr>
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
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNEMI" runat="server" />
<input type="hidden" id="HDNTENR" runat="server" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
