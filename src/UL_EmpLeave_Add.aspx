<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_EmpLeave_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Employee leave</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmEmpLeave" runat="server">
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
<div><asp:Label ID="LTXTLeaveID" runat="server" /> <tt:TTtext ID="TXTLeaveID" runat="server" /> <input type="button" id="TTFTXTLeaveID" runat="server" value="Find" /> <asp:Label ID="VTXTLeaveID" runat="server" /></div>
<div><asp:Label ID="LCBOLevTyp" runat="server" /> <asp:DropDownList ID="CBOLevTyp" runat="server" /> <asp:Label ID="VCBOLevTyp" runat="server" /></div>
<div><asp:Label ID="LTTDBalDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDBalDt" runat="server" /> <asp:Label ID="VTTDBalDt_TEXT" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTBalDays" runat="server" /> <tt:TTtext ID="TXTBalDays" runat="server" /></div>
<div><asp:Label ID="LTTDFrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDFrmDt" runat="server" /> <asp:Label ID="VTTDFrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDToDt" runat="server" /> <asp:Label ID="VTTDToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTNoDays" runat="server" /> <tt:TTtext ID="TXTNoDays" runat="server" /> <asp:Label ID="VTXTNoDays" runat="server" /></div>
<div><asp:Label ID="LTTDAppliDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDAppliDt" runat="server" /> <asp:Label ID="VTTDAppliDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDSancDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSancDt" runat="server" /> <asp:Label ID="VTTDSancDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTSancBy" runat="server" /> <tt:TTtext ID="TxtSancBy" runat="server" /> <input type="button" id="TTFTxtSancBy" runat="server" value="Find" /> <asp:Label ID="DTxtSancBy" runat="server" /></div>
<div><asp:Label ID="LTXTUnavailLev" runat="server" /> <tt:TTtext ID="TXTUnavailLev" runat="server" /></div>
<div><asp:Label ID="LTXTEncshLev" runat="server" /> <tt:TTtext ID="TXTEncshLev" runat="server" /></div>
<div><asp:Label ID="LTTDEncshDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEncshDt" runat="server" /> <asp:Label ID="VTTDEncshDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTCEncshAmt" runat="server" /> <tt:TTtext ID="TTCEncshAmt" runat="server" /></div>
<div><asp:Label ID="LTXTBalFrcDays" runat="server" /> <tt:TTtext ID="TXTBalFrcDays" runat="server" /></div>
<div><asp:Label ID="LTTDLFCDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDLFCDt" runat="server" /> <asp:Label ID="VTTDLFCDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTLFCDays" runat="server" /> <tt:TTtext ID="TXTLFCDays" runat="server" /></div>
<div><asp:Label ID="LTXTNoInYrs" runat="server" /> <tt:TTtext ID="TXTNoInYrs" runat="server" /></div>
<div><asp:Label ID="LTTDSLCrdtDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSLCrdtDt" runat="server" /> <asp:Label ID="VTTDSLCrdtDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDSLCrdtEndDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSLCrdtEndDt" runat="server" /> <asp:Label ID="VTTDSLCrdtEndDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOPayTyp" runat="server" /> <asp:DropDownList ID="CBOPayTyp" runat="server" /></div>
<div><asp:Label ID="LTXTRemarks" runat="server" /> <tt:TTtext ID="TXTRemarks" runat="server" /></div>
<div><wel:Grid ID="GRDLevGrd" runat="server" ColumnControls="TTDFrmDt,TTDToDt,TXTNoDays,TTDAppliDt,TTDSancDt,TxtSancBy,TXTRemarks" /> <input type="button" id="btnAddToGRDLevGrd" runat="server" value="Add to grid" /> <asp:Label ID="VGRDLevGrd" runat="server" /></div>
<div><asp:Label ID="LCBOPrefix" runat="server" /> <asp:DropDownList ID="CBOPrefix" runat="server" /></div>
<div><asp:Label ID="LCBOSufix" runat="server" /> <asp:DropDownList ID="CBOSufix" runat="server" /></div>
<div><asp:Label ID="LTXTInterday" runat="server" /> <tt:TTtext ID="TXTInterday" runat="server" /></div>
<div><asp:Label ID="LTTDPrefixDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDPrefixDt" runat="server" /> <asp:Label ID="VTTDPrefixDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDSufixDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSufixDt" runat="server" /> <asp:Label ID="VTTDSufixDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTHoldayDt" runat="server" /> <tt:TTtext ID="TXTHoldayDt" runat="server" /></div>
<div><asp:Label ID="LTXTBalnDays" runat="server" /> <tt:TTtext ID="TXTBalnDays" runat="server" /> <asp:Label ID="VTXTBalnDays" runat="server" /></div>
<div><asp:Label ID="LCBOSancBy" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Leave" runat="server" /></div>
<div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
<div><asp:TextBox ID="LBLFrcDays" runat="server" /></div>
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
<input type="hidden" id="HdnFrcdays" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
