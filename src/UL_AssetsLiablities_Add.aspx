<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_AssetsLiablities_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Customer assets and liabilities</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmAssetsLiablities" runat="server">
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
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTCusID" runat="server" /> <tt:TTtext ID="TXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="Find" /> <asp:TextBox ID="DTXTCusID" runat="server" /> <asp:Label ID="VTXTCusID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTTNAssetVal" runat="server" /> <tt:TTtext ID="TTNAssetVal" runat="server" /> <asp:Label ID="VTTNAssetVal" runat="server" /></div>
<div><asp:Label ID="LTTNNoofItems" runat="server" /> <tt:TTtext ID="TTNNoofItems" runat="server" /></div>
<div><asp:Label ID="LTTNPresentVal" runat="server" /> <tt:TTtext ID="TTNPresentVal" runat="server" /> <asp:Label ID="VTTNPresentVal" runat="server" /></div>
<div><asp:Label ID="LTXTAssetID" runat="server" /> <tt:TTtext ID="TXTAssetID" runat="server" /> <asp:Label ID="VTXTAssetID" runat="server" /></div>
<div><asp:Label ID="LTXTAssetManfact" runat="server" /> <tt:TTtext ID="TXTAssetManfact" runat="server" /></div>
<div><asp:Label ID="LTXTAssetModel" runat="server" /> <tt:TTtext ID="TXTAssetModel" runat="server" /></div>
<div><asp:Label ID="LTXTAssetSubType" runat="server" /> <tt:TTtext ID="TXTAssetSubType" runat="server" /> <asp:Label ID="VTXTAssetSubType" runat="server" /></div>
<div>AsstLiab <wel:Grid ID="GRDAsstLiab" runat="server" ColumnControls="CBOTypes,CBOAssetType,TXTAssetSubType,TXTAssetID,TXTAssetManfact,TXTAssetModel,TTNPresentVal,TTNAssetVal,TTDvaluedDt,TTNNoofItems,TTDAcquiredOn,TTDValidFrom,TTDValidTo" /> <asp:Label ID="VGRDAsstLiab" runat="server" /> <input type="button" id="btnAddToGRDAsstLiab" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LCBOAssetType" runat="server" /> <asp:DropDownList ID="CBOAssetType" runat="server" /> <asp:Label ID="VCBOAssetType" runat="server" /></div>
<div><asp:Label ID="LCBOTypes" runat="server" /> <asp:DropDownList ID="CBOTypes" runat="server" /> <asp:Label ID="VCBOTypes" runat="server" /></div>
<div><asp:Label ID="LMULRemarks" runat="server" /> <asp:TextBox ID="MULRemarks" runat="server" /></div>
<div><asp:Label ID="LTTDAcquiredOn_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDAcquiredOn" runat="server" /> <asp:Label ID="VTTDAcquiredOn_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDValidFrom_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDValidFrom" runat="server" /> <asp:Label ID="VTTDValidFrom_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDValidTo_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDValidTo" runat="server" /> <asp:Label ID="VTTDValidTo_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDvaluedDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDvaluedDt" runat="server" /> <asp:Label ID="VTTDvaluedDt_TEXT" runat="server" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNBusnsDt" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNTypeHdn" runat="server" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
