<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_MedBenefit_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Medical benefit</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmMedBenefit" runat="server">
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
<div><asp:Label ID="LCBOEmpTyp" runat="server" /> <asp:DropDownList ID="CBOEmpTyp" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="P">Permanent</asp:ListItem><asp:ListItem Value="T">Temporary</asp:ListItem><asp:ListItem Value="C">Contract</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpTyp" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTTCBalAmt" runat="server" /> <tt:TTtext ID="TTCBalAmt" runat="server" /></div>
<div><asp:Label ID="LTTCSacFrYr" runat="server" /> <tt:TTtext ID="TTCSacFrYr" runat="server" /></div>
<div><asp:Label ID="LTTCTotElg" runat="server" /> <tt:TTtext ID="TTCTotElg" runat="server" /></div>
<div><asp:Label ID="LTTCAmtDisb" runat="server" /> <tt:TTtext ID="TTCAmtDisb" runat="server" /></div>
<div><asp:Label ID="LTTDDisbDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDisbDt" runat="server" /> <asp:Label ID="VTTDDisbDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOEmpRel" runat="server" /> <asp:DropDownList ID="CBOEmpRel" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="SE">Self</asp:ListItem><asp:ListItem Value="SP">Spouse</asp:ListItem><asp:ListItem Value="CH">Child</asp:ListItem><asp:ListItem Value="PA">Parent</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDFrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDFrmDt" runat="server" /> <asp:Label ID="VTTDFrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDToDt" runat="server" /> <asp:Label ID="VTTDToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTHosNme" runat="server" /> <tt:TTtext ID="TXTHosNme" runat="server" /></div>
<div><asp:Label ID="LTXTHosAdd" runat="server" /> <tt:TTtext ID="TXTHosAdd" runat="server" /></div>
<div><asp:Label ID="LTTCAmtClm" runat="server" /> <tt:TTtext ID="TTCAmtClm" runat="server" /></div>
<div><asp:Label ID="LTTCAmtSanc" runat="server" /> <tt:TTtext ID="TTCAmtSanc" runat="server" /></div>
<div><asp:Label ID="LTXTSancRefNo" runat="server" /> <tt:TTtext ID="TXTSancRefNo" runat="server" /></div>
<div><asp:Label ID="LTTDSancDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSancDt" runat="server" /> <asp:Label ID="VTTDSancDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDMedSancDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDMedSancDt" runat="server" /> <asp:Label ID="VTTDMedSancDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOPatType" runat="server" /> <asp:DropDownList ID="CBOPatType" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="IN">In-patient</asp:ListItem><asp:ListItem Value="OUT">Out-patient</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTGN_MedicalAid" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Hospitalisation" runat="server" /></div>
</div>
<table>
<tr><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
