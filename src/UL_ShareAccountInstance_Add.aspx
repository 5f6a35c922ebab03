<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_ShareAccountInstance_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Share account instance</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmShareAccountInstance" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table>
<tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
</table>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<div><asp:Xml ID="Xml1" runat="server" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="Find" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTConstituent" runat="server" /> <tt:TTtext ID="TXTConstituent" runat="server" /> <input type="button" id="TTFTXTConstituent" runat="server" value="Find" /> <asp:TextBox ID="DTXTConstituent" runat="server" /> <asp:Label ID="VTXTConstituent" runat="server" /></div>
<div><asp:Label ID="LTXTCusID" runat="server" /> <tt:TTtext ID="TXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="Find" /> <asp:TextBox ID="DTXTCusID" runat="server" /> <asp:Label ID="VTXTCusID" runat="server" /></div>
<div><asp:Label ID="LTXTPlaceOfLanding" runat="server" /> <tt:TTtext ID="TXTPlaceOfLanding" runat="server" /></div>
<div><asp:Label ID="LTXTPrdID" runat="server" /> <tt:TTtext ID="TXTPrdID" runat="server" AutoPostBack="true" /> <input type="button" id="TTFTXTPrdID" runat="server" value="Find" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <asp:Label ID="VTXTPrdID" runat="server" /></div>
<div><asp:Label ID="LTXTRepatriateCountry" runat="server" /> <tt:TTtext ID="TXTRepatriateCountry" runat="server" /></div>
<div><asp:Label ID="LCBOAcctCyID" runat="server" /> <asp:DropDownList ID="CBOAcctCyID" runat="server" /> <asp:Label ID="VCBOAcctCyID" runat="server" /></div>
<div><asp:Label ID="LLBLWhetherRepatriate" runat="server" /> <asp:TextBox ID="LBLWhetherRepatriate" runat="server" /></div>
<div><asp:Label ID="LMULRemarks" runat="server" /> <asp:TextBox ID="MULRemarks" runat="server" /></div>
<div><asp:Label ID="LTTDDtOfLandingIndia_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDtOfLandingIndia" runat="server" /> <asp:Label ID="VTTDDtOfLandingIndia_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDtOfLeaving_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDtOfLeaving" runat="server" /> <asp:Label ID="VTTDDtOfLeaving_TEXT" runat="server" /></div>
</div>
<div id="divKeyF" runat="server"></div>
<div><asp:Label ID="msgvalue" runat="server" /></div>
<div><asp:Label ID="sbProcess" runat="server" /></div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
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
<input type="hidden" id="HDNBusnsDt" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNShrType" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="BtnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
