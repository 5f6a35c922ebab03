<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_MultiInstrumentIssuance_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Multi instrument issuance</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_MultiInstrumentIssuance_Add" runat="server">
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
<div><asp:Label ID="LCBOCyID" runat="server" /> <asp:DropDownList ID="CBOCyID" runat="server" /> <asp:TextBox ID="DCBOCyID" runat="server" /></div>
<div><wel:Grid ID="GRDDataGrid" runat="server" ColumnControls="TXTAcctID,TXTInstrNo,TXTMemberID,TXTInFavourOf,TXTInstrAmt,TXTCommAmt,TTDInstDate,TTDValueDt" /> <asp:Label ID="VGRDDataGrid" runat="server" /> <input type="button" id="btnAddToGRDDataGrid" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LTTDBusnDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDBusnDt" runat="server" /> <asp:Label ID="VTTDBusnDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDCheqDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDCheqDt" runat="server" /> <asp:TextBox ID="DTTDCheqDt" runat="server" /> <asp:Label ID="VTTDCheqDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDInstDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDInstDate" runat="server" /> <asp:Label ID="VTTDInstDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDValueDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDValueDt" runat="server" /> <asp:Label ID="VTTDValueDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="Find" /> <asp:TextBox ID="DTXTAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTCheqNo" runat="server" /> <tt:TTtext ID="TXTCheqNo" runat="server" /> <asp:TextBox ID="DTXTCheqNo" runat="server" /></div>
<div><asp:Label ID="LTXTCommAmt" runat="server" /> <tt:TTtext ID="TXTCommAmt" runat="server" /></div>
<div><asp:Label ID="LTXTInFavourOf" runat="server" /> <tt:TTtext ID="TXTInFavourOf" runat="server" /></div>
<div><asp:Label ID="LTXTInsgrpID" runat="server" /> <tt:TTtext ID="TXTInsgrpID" runat="server" /> <input type="button" id="TTFTXTInsgrpID" runat="server" value="Find" /> <asp:TextBox ID="DTXTInsgrpID" runat="server" /> <asp:Label ID="VTXTInsgrpID" runat="server" /></div>
<div><asp:Label ID="LTXTInstrAmt" runat="server" /> <tt:TTtext ID="TXTInstrAmt" runat="server" /></div>
<div><asp:Label ID="LTXTInstrNo" runat="server" /> <tt:TTtext ID="TXTInstrNo" runat="server" /></div>
<div><asp:Label ID="LTXTMemberID" runat="server" /> <tt:TTtext ID="TXTMemberID" runat="server" /> <input type="button" id="TTFTXTMemberID" runat="server" value="Find" /> <asp:TextBox ID="DTXTMemberID" runat="server" /></div>
<div><asp:Label ID="LTXTNarration" runat="server" /> <tt:TTtext ID="TXTNarration" runat="server" /></div>
<div><asp:Label ID="LTXTOperationID" runat="server" /> <tt:TTtext ID="TXTOperationID" runat="server" /> <input type="button" id="TTFTXTOperationID" runat="server" value="Find" /> <asp:TextBox ID="DTXTOperationID" runat="server" /></div>
<div><asp:Label ID="LTXTTransAcctID" runat="server" /> <tt:TTtext ID="TXTTransAcctID" runat="server" /> <input type="button" id="TTFTXTTransAcctID" runat="server" value="Find" /> <asp:TextBox ID="DTXTTransAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTTransBrID" runat="server" /> <tt:TTtext ID="TXTTransBrID" runat="server" /> <input type="button" id="TTFTXTTransBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTTransBrID" runat="server" /></div>
<div><asp:Label ID="LTXTTransOpID" runat="server" /> <tt:TTtext ID="TXTTransOpID" runat="server" /> <input type="button" id="TTFTXTTransOpID" runat="server" value="Find" /> <asp:TextBox ID="DTXTTransOpID" runat="server" /></div>
<div><asp:Label ID="LTXTGN_AccountDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_InstrumentDetails" runat="server" /></div>
</div>
<table>
<tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
<input type="hidden" id="HDNOprtn" runat="server" />
<input type="hidden" id="HDNPrdID" runat="server" />
<input type="hidden" id="HDNBOPRDID" runat="server" />
</form>
</body>
</html>
