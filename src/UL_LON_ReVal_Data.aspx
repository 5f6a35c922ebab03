<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LON_ReVal_Data" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Loan re-validation data</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_LON_ReVal_Data" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table><tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td id="tdMenuPath" runat="server"></td></tr></table>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<div><asp:Xml ID="Xml1" runat="server" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divDet" runat="server"></div>
<div id="divKeyF" runat="server"></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="TTFTXTAcctID" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /></div>
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="TTFTXTBrID" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><asp:Label ID="LTXTChequeNo" runat="server" /> <tt:TTtext ID="TXTChequeNo" runat="server" /> <asp:Label ID="VTXTChequeNo" runat="server" /></div>
<div><asp:Label ID="LTXTPrdID" runat="server" /> <tt:TTtext ID="TXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="TTFTXTPrdID" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <asp:Label ID="VTXTPrdID" runat="server" /></div>
<div><asp:Label ID="LTXTFileno" runat="server" /> <asp:TextBox ID="TXTFileno" runat="server" /></div>
<div><asp:TextBox ID="TXTDisbAmt" runat="server" /></div>
<div><asp:TextBox ID="TXTFDisb" runat="server" /></div>
<div><asp:TextBox ID="TXTLasdisb" runat="server" /></div>
<div><asp:TextBox ID="TxtAcctstat" runat="server" /></div>
<div><asp:TextBox ID="TXTAccstatnpa" runat="server" /></div>
<div><asp:Label ID="LTTDChequeDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDChequeDt" runat="server" /> <asp:Label ID="VTTDChequeDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTSecID" runat="server" /> <asp:TextBox ID="TXTSecID" runat="server" /></div>
<div><asp:Label ID="LTTDTCSEC" runat="server" /> <ttd:TTDateWeb ID="TTDTCSEC" runat="server" /></div>
<div><ttd:TTDateWeb ID="TTDateason" runat="server" /></div>
<div><asp:TextBox ID="TXTMSEC" runat="server" /></div>
<div><asp:TextBox ID="TXTSSEC" runat="server" /></div>
<div><asp:Label ID="LTXTPropID" runat="server" /> <asp:TextBox ID="TXTPropID" runat="server" /></div>
<div><asp:TextBox ID="lblfilename" runat="server" /></div>
<div><asp:TextBox ID="lblfilenamenew" runat="server" /></div>
<div><asp:TextBox ID="lblfilenamenew1" runat="server" /></div>
<div><asp:TextBox ID="Txtupdated" runat="server" /></div>
<div><asp:TextBox ID="Txtupdatedon" runat="server" /></div>
<div><asp:TextBox ID="TXTLasupd" runat="server" /></div>
<div><asp:TextBox ID="Txtlstappr" runat="server" /></div>
<div><asp:Label ID="LTXTRezVal" runat="server" /> <asp:TextBox ID="TXTRezVal" runat="server" /></div>
<div><asp:TextBox ID="TXTlinkaccts" runat="server" /></div>
<div><asp:TextBox ID="TXTMarketval" runat="server" /></div>
<div><asp:TextBox ID="Txtasondate" runat="server" /></div>
<div><asp:TextBox ID="TXTMarBui" runat="server" /></div>
<div><asp:TextBox ID="Txttotsec" runat="server" /></div>
<div><asp:TextBox ID="TXTProp" runat="server" /></div>
<div><asp:DropDownList ID="CBOSATIS" runat="server" /></div>
<div><asp:DropDownList ID="CBOCersai" runat="server" /></div>
<div><asp:DropDownList ID="CBOProperty" runat="server" /></div>
<div><asp:TextBox ID="TXTTBulk" runat="server" /></div>
<div><asp:TextBox ID="TXTNameProp" runat="server" /></div>
<div><asp:TextBox ID="TXTNameLegal" runat="server" /></div>
<div><asp:TextBox ID="TXTSanctDt" runat="server" /></div>
<div><asp:TextBox ID="TXTSancAmt" runat="server" /></div>
<div><asp:TextBox ID="TXTROI" runat="server" /></div>
<div><asp:TextBox ID="TXTRemarks" runat="server" /></div>
<div><asp:Label ID="msgvalue" runat="server" /></div>
<div><asp:Label ID="sbProcess" runat="server" /></div>
<div><asp:Label ID="VTTDtMSEC_TEXT" runat="server" /></div>
<div><asp:Label ID="VTTDtCSEC_TEXT" runat="server" /></div>
<div><asp:Label ID="VTTDtSSEC_TEXT" runat="server" /></div>
<div><asp:Label ID="LTSancamt" runat="server" /></div>
<div><asp:Label ID="LTXTDisb" runat="server" /></div>
<div><asp:Label ID="LTFirdis" runat="server" /></div>
<div><asp:Label ID="LTXLasdis" runat="server" /></div>
<div><asp:Label ID="LTXTAcctsta" runat="server" /></div>
<div><asp:Label ID="LblAccstatNpa" runat="server" /></div>
<div><asp:Label ID="LTTDTMSEC" runat="server" /></div>
<div><asp:Label ID="LTTDTSSEC" runat="server" /></div>
<div><asp:Label ID="LBLUpdate" runat="server" /></div>
<div><asp:Label ID="LTXTLinkaccts" runat="server" /></div>
<div><asp:Label ID="LTXTMarket" runat="server" /></div>
<div><asp:Label ID="LBLAsondate" runat="server" /></div>
<div><asp:Label ID="LBLAsondat" runat="server" /></div>
<div><asp:Label ID="LBLNameProp" runat="server" /></div>
<div><asp:Label ID="LBLNameLegal" runat="server" /></div>
<div><asp:Label ID="LBLMarBui" runat="server" /></div>
<div><asp:Label ID="LTTDTBulk" runat="server" /></div>
<div><button id="approval" runat="server">approval</button></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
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
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNEMI" runat="server" />
<input type="hidden" id="HDNTENR" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
