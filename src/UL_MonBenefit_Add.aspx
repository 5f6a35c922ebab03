<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_MonBenefit_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Monetary benefit</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmMonBenefit" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table>
<tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr>
<tr><td id="tdMenuPath" runat="server"></td></tr>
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
<div><asp:Label ID="LTXTBranchID" runat="server" /> <tt:TTtext ID="TXTBranchID" runat="server" /> <input type="button" id="TTFTXTBranchID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBranchID" runat="server" /> <asp:Label ID="VTXTBranchID" runat="server" /></div>
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpNo" runat="server" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
<div><asp:Label ID="LTXTBenefitID" runat="server" /> <tt:TTtext ID="TXTBenefitID" runat="server" /> <input type="button" id="TTFTXTBenefitID" runat="server" value="Find" /> <asp:Label ID="VTXTBenefitID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LCBOPurpose" runat="server" /> <asp:DropDownList ID="CBOPurpose" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="INC">Increment</asp:ListItem><asp:ListItem Value="EDU">Education benefit</asp:ListItem><asp:ListItem Value="LFC">Leave fare concession</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTCIncreAmt" runat="server" /> <tt:TTtext ID="TTCIncreAmt" runat="server" /></div>
<div><asp:Label ID="LTTDIncreDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDIncreDt" runat="server" /> <asp:Label ID="VTTDIncreDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDNextIncDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDNextIncDt" runat="server" /> <asp:Label ID="VTTDNextIncDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTRemarks" runat="server" /> <tt:TTtext ID="TXTRemarks" runat="server" /></div>
<div><asp:Label ID="LTTCEduSancAmt" runat="server" /> <tt:TTtext ID="TTCEduSancAmt" runat="server" /></div>
<div><asp:Label ID="LTTDEduDtPaid_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEduDtPaid" runat="server" /> <asp:Label ID="VTTDEduDtPaid_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTEduRemarks" runat="server" /> <tt:TTtext ID="TXTEduRemarks" runat="server" /></div>
<div><asp:Label ID="LTTDEduSancDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEduSancDt" runat="server" /> <asp:Label ID="VTTDEduSancDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOLFCTyp" runat="server" /> <asp:DropDownList ID="CBOLFCTyp" runat="server" /></div>
<div><asp:Label ID="LTTDLFCSancDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCSancDt" runat="server" /> <asp:Label ID="VTTDLFCSancDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOLFCBlk" runat="server" /> <asp:DropDownList ID="CBOLFCBlk" runat="server" /></div>
<div><asp:Label ID="LTTDLFCBlkStDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCBlkStDt" runat="server" /> <asp:Label ID="VTTDLFCBlkStDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDLFCBlkEndDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCBlkEndDt" runat="server" /> <asp:Label ID="VTTDLFCBlkEndDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOLFCWthFam" runat="server" /> <asp:DropDownList ID="CBOLFCWthFam" runat="server" /></div>
<div><asp:Label ID="LTXTLFCTotMem" runat="server" /> <tt:TTtext ID="TXTLFCTotMem" runat="server" /></div>
<div><asp:Label ID="LTTCLTAAmt" runat="server" /> <tt:TTtext ID="TTCLTAAmt" runat="server" /></div>
<div><asp:Label ID="LCBOLFCDomicPla" runat="server" /> <asp:DropDownList ID="CBOLFCDomicPla" runat="server" /></div>
<div><asp:Label ID="LTXTLFCFrmPlc" runat="server" /> <tt:TTtext ID="TXTLFCFrmPlc" runat="server" /></div>
<div><asp:Label ID="LTXTLFCToPlc" runat="server" /> <tt:TTtext ID="TXTLFCToPlc" runat="server" /></div>
<div><asp:Label ID="LTTDLFCFrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCFrmDt" runat="server" /> <asp:Label ID="VTTDLFCFrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDLFCToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCToDt" runat="server" /> <asp:Label ID="VTTDLFCToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTCLFCAdv" runat="server" /> <tt:TTtext ID="TTCLFCAdv" runat="server" /></div>
<div><asp:Label ID="LTXTLFCSurrDay" runat="server" /> <tt:TTtext ID="TXTLFCSurrDay" runat="server" /></div>
<div><asp:Label ID="LTTDLFCSurrDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCSurrDt" runat="server" /> <asp:Label ID="VTTDLFCSurrDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOLFCSurrLEvTyp" runat="server" /> <asp:DropDownList ID="CBOLFCSurrLEvTyp" runat="server" /></div>
<div><asp:Label ID="LTTDLFCLevFrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCLevFrmDt" runat="server" /> <asp:Label ID="VTTDLFCLevFrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDLFCLevToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCLevToDt" runat="server" /> <asp:Label ID="VTTDLFCLevToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDLFCCarryDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCCarryDt" runat="server" /> <asp:Label ID="VTTDLFCCarryDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTCBasic" runat="server" /> <tt:TTtext ID="TTCBasic" runat="server" /></div>
<div><wel:Grid ID="GRDGrdIncrement" runat="server" ColumnControls="TTCBasic,TTCIncreAmt,TTDIncreDt,TTDNextIncDt,TXTRemarks" /> <input type="button" id="btnAddToGRDGrdIncrement" runat="server" value="Add to grid" /> <asp:Label ID="VGRDGrdIncrement" runat="server" /></div>
<div><asp:Label ID="LTXTBalance" runat="server" /> <tt:TTtext ID="TXTBalance" runat="server" /></div>
<div><asp:Label ID="LTXTGN_IncrementDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_EducationBenefit" runat="server" /></div>
<div><asp:Label ID="LTXTGN_LFC" runat="server" /></div>
</div>
<table>
<tr><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr>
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
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
