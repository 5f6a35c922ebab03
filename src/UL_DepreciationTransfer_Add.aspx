<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_DepreciationTransfer_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Depreciation transfer</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_DepreciationTransfer_Add" runat="server">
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
<div><asp:Label ID="LCBOCyID" runat="server" /> <asp:DropDownList ID="CBOCyID" runat="server" /> <asp:Label ID="VCBOCyID" runat="server" /></div>
<div><asp:Label ID="LCHKCHKForIDH" runat="server" /> <asp:CheckBox ID="CHKCHKForIDH" runat="server" /></div>
<div><asp:Label ID="LLBLBusnDt" runat="server" /> <asp:TextBox ID="LBLBusnDt" runat="server" /></div>
<div><wel:TTBusnOptions ID="TTBIntAcctTxn" runat="server" /></div>
<div><asp:Label ID="LTTNInsGrpID" runat="server" /> <tt:TTtext ID="TTNInsGrpID" runat="server" /> <input type="button" id="TTFTTNInsGrpID" runat="server" value="Find" /> <asp:Label ID="VTTNInsGrpID" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" AutoPostBack="true" /> <input type="button" id="TTFTXTAcctID" runat="server" value="Find" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTOprID" runat="server" /> <tt:TTtext ID="TXTOprID" runat="server" /> <input type="button" id="TTFTXTOprID" runat="server" value="Find" /> <asp:TextBox ID="DTXTOprID" runat="server" /> <asp:Label ID="VTXTOprID" runat="server" /></div>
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
<input type="hidden" id="HDNDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNOprtn" runat="server" />
<input type="hidden" id="HDNPrdID" runat="server" />
<input type="hidden" id="HDNScrID" runat="server" />
<input type="hidden" id="HDNTxnSrc" runat="server" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
<input type="hidden" id="HDNQryVUAcronym" runat="server" />
</form>
</body>
</html>
