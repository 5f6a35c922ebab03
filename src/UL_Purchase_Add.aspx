<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Purchase_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Fixed asset purchase</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_Purchase_Add" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<div><asp:Xml ID="Xml1" runat="server" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divKeyF" runat="server">
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTPrdID" runat="server" /> <tt:TTtext ID="TXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="Find" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <asp:Label ID="VTXTPrdID" runat="server" /></div>
<div><asp:Label ID="LTXTAccountID" runat="server" /> <tt:TTtext ID="TXTAccountID" runat="server" /> <input type="button" id="TTFTXTAccountID" runat="server" value="Find" /> <asp:TextBox ID="DTXTAccountID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTPremiumPaid" runat="server" /> <tt:TTtext ID="TxtPremiumPaid" runat="server" /></div>
<div><asp:Label ID="LTXTAssetSubCategory" runat="server" /> <tt:TTtext ID="TXTAssetSubCategory" runat="server" /> <input type="button" id="TTFTXTAssetSubCategory" runat="server" value="Find" /> <asp:TextBox ID="DTXTAssetSubCategory" runat="server" /> <asp:Label ID="VTXTAssetSubCategory" runat="server" /></div>
<div><asp:Label ID="LTXTAssetDesc" runat="server" /> <tt:TTtext ID="TXTAssetDesc" runat="server" /> <asp:Label ID="VTXTAssetDesc" runat="server" /></div>
<div><asp:Label ID="LTXTSellerCode" runat="server" /> <tt:TTtext ID="TXTSellerCode" runat="server" /> <input type="button" id="TTFTXTSellerCode" runat="server" value="Find" /> <asp:TextBox ID="DTXTSellerCode" runat="server" /> <asp:Label ID="VTXTSellerCode" runat="server" /></div>
<div><asp:Label ID="LCBOAssetType" runat="server" /> <asp:DropDownList ID="CBOAssetType" runat="server" /> <asp:Label ID="VCBOAssetType" runat="server" /></div>
<div><asp:Label ID="LTXTInvoiceNo" runat="server" /> <tt:TTtext ID="TXTInvoiceNo" runat="server" /> <asp:Label ID="VTXTInvoiceNo" runat="server" /></div>
<div><asp:Label ID="LTTDInvoiceDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDInvoiceDate" runat="server" /> <asp:Label ID="VTTDInvoiceDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDateOfPurchase_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfPurchase" runat="server" /> <asp:Label ID="VTTDDateOfPurchase_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDateOfInstall_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfInstall" runat="server" /> <asp:Label ID="VTTDDateOfInstall_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTQty" runat="server" /> <tt:TTtext ID="TXTQty" runat="server" /> <asp:Label ID="VTXTQty" runat="server" /></div>
<div><asp:Label ID="LTXTPriceForQty" runat="server" /> <tt:TTtext ID="TXTPriceForQty" runat="server" /> <asp:Label ID="VTXTPriceForQty" runat="server" /></div>
<div><asp:Label ID="LTXTTotalPrice" runat="server" /> <tt:TTtext ID="TXTTotalPrice" runat="server" /></div>
<div><asp:Label ID="LTXTBasePrice" runat="server" /> <tt:TTtext ID="TXTBasePrice" runat="server" /></div>
<div><asp:Label ID="LTXTCGST" runat="server" /> <tt:TTtext ID="TXTCGST" runat="server" /></div>
<div><asp:Label ID="LTXTCGSTPer" runat="server" /> <tt:TTtext ID="TXTCGSTPer" runat="server" /></div>
<div><asp:Label ID="LTXTSGST" runat="server" /> <tt:TTtext ID="TXTSGST" runat="server" /></div>
<div><asp:Label ID="LTXTSGSTPer" runat="server" /> <tt:TTtext ID="TXTSGSTPer" runat="server" /></div>
<div><asp:Label ID="LTXTUTGST" runat="server" /> <tt:TTtext ID="TXTUTGST" runat="server" /></div>
<div><asp:Label ID="LTXTUTGSTPer" runat="server" /> <tt:TTtext ID="TXTUTGSTPer" runat="server" /></div>
<div><asp:Label ID="LTXTIGST" runat="server" /> <tt:TTtext ID="TXTIGST" runat="server" /></div>
<div><asp:Label ID="LTXTIGSTPer" runat="server" /> <tt:TTtext ID="TXTIGSTPer" runat="server" /></div>
<div><asp:Label ID="LTXTTDS" runat="server" /> <tt:TTtext ID="TXTTDS" runat="server" /></div>
<div><asp:Label ID="LTXTTDSTPer" runat="server" /> <tt:TTtext ID="TXTTDSTPer" runat="server" /></div>
<div><asp:Label ID="LTXTNumber" runat="server" /> <tt:TTtext ID="TXTNumber" runat="server" /></div>
<div><asp:Label ID="LTXTServiceProvider" runat="server" /> <tt:TTtext ID="TXTServiceProvider" runat="server" /> <input type="button" id="TTFTXTServiceProvider" runat="server" value="Find" /> <asp:TextBox ID="DTXTServiceProvider" runat="server" /> <asp:Label ID="VTXTServiceProvider" runat="server" /></div>
<div><asp:Label ID="LTXTGuranteePeriod" runat="server" /> <tt:TTtext ID="TXTGuranteePeriod" runat="server" /> <asp:Label ID="VTXTGuranteePeriod" runat="server" /></div>
<div><asp:Label ID="LTTDGuranteeExpDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDGuranteeExpDate" runat="server" /> <asp:Label ID="VTTDGuranteeExpDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTPolicyNo" runat="server" /> <tt:TTtext ID="TxtPolicyNo" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfInsurance" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfInsurance" runat="server" /> <asp:Label ID="VTTDDateOfInsurance_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTInsuranceCompanyValue" runat="server" /> <tt:TTtext ID="TxtInsuranceCompanyValue" runat="server" /></div>
<div><asp:Label ID="LTXTInsuranceValue" runat="server" /> <tt:TTtext ID="TxtInsuranceValue" runat="server" /></div>
<div><asp:Label ID="LTXTDateOfExpiry" runat="server" /> <ttd:TTDateWeb ID="TTDDateOfExpiry" runat="server" /> <asp:Label ID="VTTDDateOfExpiry_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTProvForDepre" runat="server" /> <tt:TTtext ID="TXTProvForDepre" runat="server" /></div>
<div><asp:Label ID="LTXTClosureMode" runat="server" /> <tt:TTtext ID="TXTClosureMode" runat="server" /></div>
<div><asp:Label ID="LTTDClosureDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDClosureDate" runat="server" /> <asp:Label ID="VTTDClosureDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTOldAcctLink" runat="server" /> <tt:TTtext ID="TXTOldAcctLink" runat="server" /> <input type="button" id="TTFTXTOldAcctLink" runat="server" value="Find" /> <asp:TextBox ID="DTXTOldAcctLink" runat="server" /> <asp:Label ID="VTXTOldAcctLink" runat="server" /></div>
<div><asp:Label ID="LMULSplRmk1" runat="server" /> <asp:TextBox ID="MULSplRmk1" runat="server" /></div>
<div><asp:Label ID="LMULSplRmk2" runat="server" /> <asp:TextBox ID="MULSplRmk2" runat="server" /></div>
<div><asp:Label ID="LTXTHardDiskCapacity" runat="server" /> <tt:TTtext ID="TXTHardDiskCapacity" runat="server" /></div>
<div><asp:Label ID="LTXTRamCapacity" runat="server" /> <tt:TTtext ID="TXTRamCapacity" runat="server" /></div>
<div><asp:Label ID="LTXTSpeed" runat="server" /> <tt:TTtext ID="TXTSpeed" runat="server" /></div>
<div><asp:DropDownList ID="cboCategory" runat="server" /></div>
</div>
<div><asp:Label ID="LTXTGN_AssetDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_GuranteeDetails" runat="server" /></div>
<div><asp:Label ID="Label1" runat="server" /></div>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<input type="hidden" id="HDNDate" runat="server" />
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
<input type="hidden" id="HDNDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="HDNOprBrId" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
