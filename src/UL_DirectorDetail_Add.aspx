<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_DirectorDetail_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Director detail</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmDirectorDetail" runat="server">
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
<div><asp:Label ID="LTXTCusID" runat="server" /> <tt:TTtext ID="TXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="Find" /> <asp:TextBox ID="DTXTCusID" runat="server" /> <asp:Label ID="VTXTCusID" runat="server" /></div>
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTDirectorID" runat="server" /> <tt:TTtext ID="TXTDirectorID" runat="server" /> <input type="button" id="TTFTXTDirectorID" runat="server" value="Find" /> <asp:TextBox ID="DTXTDirectorID" runat="server" /></div>
<div><asp:Label ID="LTXTDirCustID" runat="server" /> <tt:TTtext ID="TXTDirCustID" runat="server" /> <input type="button" id="TTFTXTDirCustID" runat="server" value="Find" /> <asp:TextBox ID="DTXTDirCustID" runat="server" /></div>
<div><asp:Label ID="LTXTDirReln" runat="server" /> <tt:TTtext ID="TXTDirReln" runat="server" /> <input type="button" id="TTFTXTDirReln" runat="server" value="Find" /> <asp:TextBox ID="DTXTDirReln" runat="server" /></div>
<div><asp:Label ID="LTXTDirLName" runat="server" /> <tt:TTtext ID="TXTDirLName" runat="server" /> <asp:Label ID="VTXTDirLName" runat="server" /></div>
<div><asp:Label ID="LCHKExist" runat="server" /> <asp:CheckBox ID="CHKExist" runat="server" /></div>
<div><asp:Label ID="LTTNCurrentWorth" runat="server" /> <tt:TTtext ID="TTNCurrentWorth" runat="server" /> <asp:Label ID="VTTNCurrentWorth" runat="server" /></div>
<div>GrdDirDetl <wel:Grid ID="GRDGrdDirDetl" runat="server" ColumnControls="TXTDirectorID,TXTDirCustID,TXTDirReln,TXTDirLName,CHKExist,TTNCurrentWorth,TTDDateofvalue" /> <asp:Label ID="VGRDGrdDirDetl" runat="server" /> <input type="button" id="btnAddToGRDGrdDirDetl" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LTTDDateofvalue_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateofvalue" runat="server" /> <asp:Label ID="VTTDDateofvalue_TEXT" runat="server" /></div>
<div><input type="button" id="ADDADDRESS" runat="server" value="ADDRESS" /></div>
<div><asp:Label ID="VADDADDRESS" runat="server" /></div>
<div><asp:Label ID="VHDNHdnAddr" runat="server" /></div>
<div><asp:Label ID="LADDADDRESS" runat="server" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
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
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNHdnOprBrid" runat="server" />
<input type="hidden" id="HDNHdnAddrRd" runat="server" />
<input type="hidden" id="HDNHdnAddr" runat="server" />
<input type="hidden" id="HDNBusnsDt" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
