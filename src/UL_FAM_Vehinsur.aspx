<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_FAM_Vehinsur" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Vehicle insurance</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_FAM_Vehinsur" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<div><asp:Xml ID="Xml1" runat="server" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divKeyF" runat="server">
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTAssetID" runat="server" /> <tt:TTtext ID="TXTAssetID" runat="server" /> <asp:TextBox ID="DTXTAssetID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTFY6" runat="server" /> <tt:TTtext ID="TXTFY6" runat="server" /></div>
<div><wel:Grid ID="GRDDSADet1" runat="server" ColumnControls="TXTNameofinscom,TTDInsurfrom,TTDInsurto,TTDDOFREN" /></div>
<div><asp:Label ID="LTXTConstCode" runat="server" /> <tt:TTtext ID="TXTConstCode" runat="server" /> <asp:Label ID="VTXTConstCode" runat="server" /></div>
<div><asp:Label ID="LTXTProof" runat="server" /> <tt:TTtext ID="TXTProof" runat="server" /></div>
<div><asp:Label ID="LTXTFatherName" runat="server" /> <tt:TTtext ID="TXTFatherName" runat="server" /></div>
<div><tt:TTtext ID="TXTAddproofid" runat="server" /></div>
<div><asp:Label ID="LTXTCity" runat="server" /> <tt:TTtext ID="TXTCity" runat="server" /></div>
<div><asp:Label ID="LTXTState" runat="server" /> <tt:TTtext ID="TXTState" runat="server" /></div>
<div><asp:Label ID="LTXTPincode" runat="server" /> <tt:TTtext ID="TXTPincode" runat="server" /></div>
<div><asp:Label ID="LTXTMobile" runat="server" /> <tt:TTtext ID="TXTMobile" runat="server" /></div>
<div><asp:Label ID="LTXTFax" runat="server" /> <tt:TTtext ID="TXTFax" runat="server" /></div>
<div><asp:Label ID="LTXTEmail" runat="server" /> <asp:TextBox ID="TXTEmail" runat="server" /></div>
<div><asp:Label ID="LTXTBank" runat="server" /> <tt:TTtext ID="TXTBank" runat="server" /></div>
<div><asp:Label ID="LTXTBranch" runat="server" /> <tt:TTtext ID="TXTBranch" runat="server" /></div>
<div><asp:Label ID="LTXTAcctno" runat="server" /> <tt:TTtext ID="TXTAcctno" runat="server" /></div>
<div><tt:TTtext ID="TXTGSTNO" runat="server" /></div>
<div><asp:DropDownList ID="CBOResidential" runat="server" /></div>
<div><asp:DropDownList ID="CBOTypeofvechi" runat="server" /></div>
<div><asp:DropDownList ID="CBOTDSApplic" runat="server" /></div>
<div><asp:DropDownList ID="CBOGSTApplic" runat="server" /></div>
<div><asp:DropDownList ID="TTDBuilder" runat="server" /></div>
<div><asp:CheckBox ID="TXTResid" runat="server" /></div>
<div><asp:Label ID="LTTDTxnDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDTxnDate" runat="server" /> <asp:Label ID="VTTDTxnDate_TEXT" runat="server" /></div>
<div><tt:TTtext ID="TXTAgentID" runat="server" /> <input type="button" id="TTFTXTAgentID" runat="server" value="Find" /> <asp:TextBox ID="DTXTAgentID" runat="server" /></div>
<div><asp:Label ID="LTXTAgentName" runat="server" /> <tt:TTtext ID="TXTAgentName" runat="server" /></div>
<div><asp:Label ID="LTXTAssetname" runat="server" /> <tt:TTtext ID="TXTAssetname" runat="server" /></div>
<div><tt:TTtext ID="TXTTrBrID" runat="server" /></div>
<div><asp:Label ID="LTXTTxnBrID" runat="server" /> <tt:TTtext ID="TXTTxnBrID" runat="server" /> <input type="button" id="TTFTXTTxnBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTTxnBrID" runat="server" /> <asp:Label ID="VTXTTxnBrID" runat="server" /></div>
<div><asp:Label ID="LTXTTxnID" runat="server" /> <tt:TTtext ID="TXTTxnID" runat="server" /> <input type="button" id="TTFTXTTxnID" runat="server" value="Find" /> <asp:TextBox ID="DTXTTxnID" runat="server" /> <asp:Label ID="VTXTTxnID" runat="server" /></div>
<div><asp:Label ID="LTXTTDSLimit" runat="server" /> <tt:TTtext ID="TXTTDSLimit" runat="server" /></div>
<div><tt:TTtext ID="TXTEnrollno" runat="server" /></div>
<div><asp:Label ID="LTXTTDSRate" runat="server" /> <tt:TTtext ID="TXTTDSRate" runat="server" /></div>
<div><tt:TTtext ID="TXTADHARNO" runat="server" /></div>
<div><tt:TTtext ID="TXTOCP" runat="server" /></div>
<div><tt:TTtext ID="TXTMonth" runat="server" /></div>
<div><tt:TTtext ID="TXTResAdd1" runat="server" /></div>
<div><tt:TTtext ID="TXTResAdd2" runat="server" /></div>
<div><tt:TTtext ID="TXTResAdd3" runat="server" /></div>
<div><tt:TTtext ID="TXTRescity" runat="server" /></div>
<div><tt:TTtext ID="TXTResstate" runat="server" /></div>
<div><tt:TTtext ID="TXTRespin" runat="server" /></div>
<div><ttd:TTDateWeb ID="TTDDOFPUR" runat="server" /></div>
<div><ttd:TTDateWeb ID="TTDDOFREN" runat="server" /></div>
<div><ttd:TTDateWeb ID="TTDDOFTR" runat="server" /></div>
<div><asp:Label ID="LTXTInsurto" runat="server" /> <ttd:TTDateWeb ID="TTDInsurto" runat="server" /></div>
<div><asp:Label ID="LTXTInsurfrom" runat="server" /> <ttd:TTDateWeb ID="TTDInsurfrom" runat="server" /></div>
<div><asp:Label ID="LTXTPANNO" runat="server" /> <tt:TTtext ID="TXTPANNO" runat="server" /></div>
<div><tt:TTtext ID="TXTDOFPUR" runat="server" /></div>
<div><asp:Label ID="LTXTVehireg" runat="server" /> <tt:TTtext ID="TXTVehireg" runat="server" /></div>
<div><asp:Label ID="LTXTCommisnAmt" runat="server" /> <tt:TTtext ID="TXTCommisnAmt" runat="server" /></div>
<div><asp:Label ID="LTXTNameofinscom" runat="server" /> <tt:TTtext ID="TXTNameofinscom" runat="server" /></div>
<div><tt:TTtext ID="TXTInsurfrom" runat="server" /></div>
<div><tt:TTtext ID="TXTInsurto" runat="server" /></div>
<div><asp:Label ID="LCHKPrimary" runat="server" /> <asp:CheckBox ID="CHKPrimary" runat="server" /></div>
<div><asp:Label ID="LTXTAddress1" runat="server" /> <tt:TTtext ID="TXTAddress1" runat="server" /></div>
<div><asp:Label ID="LTXTChasis" runat="server" /> <tt:TTtext ID="TXTChasis" runat="server" /></div>
<div><tt:TTtext ID="TXTEngine" runat="server" /></div>
<div><asp:Label ID="LTXTAddress2" runat="server" /> <tt:TTtext ID="TXTAddress2" runat="server" /></div>
<div><asp:Label ID="LTXTAddress3" runat="server" /> <tt:TTtext ID="TXTAddress3" runat="server" /></div>
<div><asp:Label ID="LTXTFY1" runat="server" /> <tt:TTtext ID="TXTFY1" runat="server" /></div>
<div><asp:Label ID="LTXTFY2" runat="server" /> <tt:TTtext ID="TXTFY2" runat="server" /></div>
<div><asp:Label ID="LTXTFY3" runat="server" /> <tt:TTtext ID="TXTFY3" runat="server" /></div>
<div><asp:Label ID="LTXTFY4" runat="server" /> <tt:TTtext ID="TXTFY4" runat="server" /></div>
<div><asp:Label ID="LTXTFY5" runat="server" /> <tt:TTtext ID="TXTFY5" runat="server" /></div>
<div><asp:Label ID="LCBOAgentStatus" runat="server" /> <asp:DropDownList ID="CBOAgentStatus" runat="server" /></div>
<div><asp:Label ID="LTTDExpiryDate_TEXT" runat="server" /> <tt:TTtext ID="TTDExpiryDate" runat="server" /> <asp:Label ID="VTTDExpiryDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDJoinDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDJoinDate" runat="server" /> <asp:Label ID="VTTDJoinDate_TEXT" runat="server" /></div>
</div>
<div><asp:Label ID="LTXTResidential" runat="server" /></div>
<div><asp:Label ID="LTXTDOB_TEXT" runat="server" /></div>
<div><input type="button" id="btnAddToGRDDSADet1" runat="server" value="btnAddToGRDDSADet1" /></div>
<div><asp:Label ID="LLBLExpiryDate" runat="server" /></div>
<div><asp:TextBox ID="LBLExpiryDate" runat="server" /></div>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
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
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
