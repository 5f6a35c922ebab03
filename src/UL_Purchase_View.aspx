<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Purchase_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Fixed asset purchase (view)</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_Purchase_View" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTPrdID" runat="server" /> <tt:TTtext ID="TXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="Find" /> <asp:TextBox ID="DTXTPrdID" runat="server" /></div>
<div><asp:Label ID="LTXTAccountID" runat="server" /> <tt:TTtext ID="TXTAccountID" runat="server" /> <input type="button" id="TTFTXTAccountID" runat="server" value="Find" /> <asp:TextBox ID="DTXTAccountID" runat="server" /> <asp:Label ID="VTXTAccountID" runat="server" /></div>
<div><asp:Label ID="LCBOAssetType" runat="server" /> <asp:DropDownList ID="CBOAssetType" runat="server" /> <asp:Label ID="VCBOAssetType" runat="server" /></div>
<div><asp:Label ID="LMULSplRmk1" runat="server" /> <asp:TextBox ID="MULSplRmk1" runat="server" /></div>
<div><asp:Label ID="LMULSplRmk2" runat="server" /> <asp:TextBox ID="MULSplRmk2" runat="server" /></div>
<div><asp:Label ID="LTXTAssetDesc" runat="server" /> <tt:TTtext ID="TXTAssetDesc" runat="server" /> <asp:Label ID="VTXTAssetDesc" runat="server" /></div>
<div><asp:Label ID="LTXTClosureDate" runat="server" /> <tt:TTtext ID="TXTClosureDate" runat="server" /></div>
<div><asp:Label ID="LTXTClosureMode" runat="server" /> <tt:TTtext ID="TXTClosureMode" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfInstall" runat="server" /> <tt:TTtext ID="TXTDateOfInstall" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfPurchase" runat="server" /> <tt:TTtext ID="TXTDateOfPurchase" runat="server" /></div>
<div><asp:Label ID="LTXTGuranteeExpDate" runat="server" /> <tt:TTtext ID="TXTGuranteeExpDate" runat="server" /></div>
<div><asp:Label ID="LTXTGuranteePeriod" runat="server" /> <tt:TTtext ID="TXTGuranteePeriod" runat="server" /></div>
<div><asp:Label ID="LTXTInvoiceNo" runat="server" /> <tt:TTtext ID="TXTInvoiceNo" runat="server" /></div>
<div><asp:Label ID="LTXTPriceForQty" runat="server" /> <tt:TTtext ID="TXTPriceForQty" runat="server" /></div>
<div><asp:Label ID="LTXTProvForDepre" runat="server" /> <tt:TTtext ID="TXTProvForDepre" runat="server" /></div>
<div><asp:Label ID="LTXTQty" runat="server" /> <tt:TTtext ID="TXTQty" runat="server" /></div>
<div><asp:Label ID="LTXTSellerCode" runat="server" /> <tt:TTtext ID="TXTSellerCode" runat="server" /> <asp:TextBox ID="DTXTSellerCode" runat="server" /></div>
<div><asp:Label ID="LTXTServiceProvider" runat="server" /> <tt:TTtext ID="TXTServiceProvider" runat="server" /></div>
<div><asp:Label ID="LTXTTotalPrice" runat="server" /> <tt:TTtext ID="TXTTotalPrice" runat="server" /></div>
<div><asp:Label ID="LTXTGN_AssetDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_GuranteeDetails" runat="server" /></div>
<div><asp:Label ID="sbProcess" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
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
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
