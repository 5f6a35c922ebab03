<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_AssetsLiablities_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Customer assets and liabilities (view)</title>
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
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTCusID" runat="server" /> <tt:TTtext ID="TXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="Find" /> <asp:TextBox ID="DTXTCusID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div>AsstLiab <wel:Grid ID="GRDAsstLiab" runat="server" ColumnControls="VLBTypes,VLBAssetType,VLBAssetSubType,VLBAssetID,VLBAssetManfact,VLBAssetModel,VLBPresentVal,VLBAssetVal,VLBvaluedDt,VLBNoofItems,VLBAcquiredOn,VLBValidFrom,VLBValidTo" /> <asp:Label ID="VGRDAsstLiab" runat="server" /> <input type="button" id="btnAddToGRDAsstLiab" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LVLBAcquiredOn" runat="server" /> <asp:TextBox ID="VLBAcquiredOn" runat="server" /></div>
<div><asp:Label ID="LVLBAssetID" runat="server" /> <asp:TextBox ID="VLBAssetID" runat="server" /></div>
<div><asp:Label ID="LVLBAssetManfact" runat="server" /> <asp:TextBox ID="VLBAssetManfact" runat="server" /></div>
<div><asp:Label ID="LVLBAssetModel" runat="server" /> <asp:TextBox ID="VLBAssetModel" runat="server" /></div>
<div><asp:Label ID="LVLBAssetSubType" runat="server" /> <asp:TextBox ID="VLBAssetSubType" runat="server" /></div>
<div><asp:Label ID="LVLBAssetType" runat="server" /> <asp:TextBox ID="VLBAssetType" runat="server" /></div>
<div><asp:Label ID="LVLBAssetVal" runat="server" /> <asp:TextBox ID="VLBAssetVal" runat="server" /></div>
<div><asp:Label ID="LVLBNoofItems" runat="server" /> <asp:TextBox ID="VLBNoofItems" runat="server" /></div>
<div><asp:Label ID="LVLBPresentVal" runat="server" /> <asp:TextBox ID="VLBPresentVal" runat="server" /></div>
<div><asp:Label ID="LVLBRemarks" runat="server" /> <asp:TextBox ID="VLBRemarks" runat="server" /></div>
<div><asp:Label ID="LVLBTypes" runat="server" /> <asp:TextBox ID="VLBTypes" runat="server" /></div>
<div><asp:Label ID="LVLBValidFrom" runat="server" /> <asp:TextBox ID="VLBValidFrom" runat="server" /></div>
<div><asp:Label ID="LVLBValidTo" runat="server" /> <asp:TextBox ID="VLBValidTo" runat="server" /> <asp:Label ID="VVLBValidTo" runat="server" /></div>
<div><asp:Label ID="LVLBvaluedDt" runat="server" /> <asp:TextBox ID="VLBvaluedDt" runat="server" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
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
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNBusnsDt" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNTypeHdn" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
