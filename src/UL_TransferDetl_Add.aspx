<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_TransferDetl_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Staff transfer details</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmTransferDetl" runat="server">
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
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpNo" runat="server" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LCBONewHra" runat="server" /> <asp:DropDownList ID="CBONewHra" runat="server" /></div>
<div><asp:Label ID="LCBOOldHra" runat="server" /> <asp:DropDownList ID="CBOOldHra" runat="server" /></div>
<div><asp:Label ID="LCBOProbation" runat="server" /> <asp:DropDownList ID="CBOProbation" runat="server" /></div>
<div><wel:Grid ID="GRDGrdtransfer" runat="server" ColumnControls="TXTOptype,TTDSanctionDt,TTDFrmDt,TTDToDt,TXTNewBrID,TXTNewDesig,TXTNewScal,TTCNewBasic" /> <asp:Label ID="VGRDGrdtransfer" runat="server" /> <input type="button" id="btnAddToGRDGrdtransfer" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LTTCNewBasic" runat="server" /> <tt:TTtext ID="TTCNewBasic" runat="server" /> <input type="button" id="TTFTTCNewBasic" runat="server" value="Find" /></div>
<div><asp:Label ID="LTTCOldBasic" runat="server" /> <tt:TTtext ID="TTCOldBasic" runat="server" /></div>
<div><asp:Label ID="LTTDFrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDFrmDt" runat="server" /> <asp:Label ID="VTTDFrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDToDt" runat="server" /> <asp:Label ID="VTTDToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTDesig" runat="server" /> <tt:TTtext ID="TXTDesig" runat="server" /> <asp:TextBox ID="DTXTDesig" runat="server" /></div>
<div><asp:Label ID="LTXTNewBrID" runat="server" /> <tt:TTtext ID="TXTNewBrID" runat="server" /> <input type="button" id="TTFTXTNewBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTNewBrID" runat="server" /></div>
<div><asp:Label ID="LTXTNewDesig" runat="server" /> <tt:TTtext ID="TXTNewDesig" runat="server" /> <input type="button" id="TTFTXTNewDesig" runat="server" value="Find" /> <asp:TextBox ID="DTXTNewDesig" runat="server" /></div>
<div><asp:Label ID="LTXTNewScal" runat="server" /> <tt:TTtext ID="TXTNewScal" runat="server" /> <input type="button" id="TTFTXTNewScal" runat="server" value="Find" /> <asp:TextBox ID="DTXTNewScal" runat="server" /></div>
<div><asp:Label ID="LTXTOldBrID" runat="server" /> <tt:TTtext ID="TXTOldBrID" runat="server" /> <asp:TextBox ID="DTXTOldBrID" runat="server" /></div>
<div><asp:Label ID="LTXTOldScal" runat="server" /> <tt:TTtext ID="TXTOldScal" runat="server" /></div>
<div><asp:Label ID="LTXTOptype" runat="server" /> <tt:TTtext ID="TXTOptype" runat="server" /> <input type="button" id="TTFTXTOptype" runat="server" value="Find" /> <asp:TextBox ID="DTXTOptype" runat="server" /> <asp:Label ID="VTXTOptype" runat="server" /></div>
<div><asp:Label ID="LTXTNewEmpno" runat="server" /> <tt:TTtext ID="TXTNewEmpno" runat="server" /> <input type="button" id="TTFNewEmpno" runat="server" value="Find" /> <asp:TextBox ID="DTxtNewEmpno" runat="server" /></div>
<div><asp:Label ID="LTTDTransDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDTransDt" runat="server" /> <asp:Label ID="VTTDTransDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOProbExt" runat="server" /> <asp:DropDownList ID="CBOProbExt" runat="server"><asp:ListItem Value="">&lt;Select&gt;</asp:ListItem><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTExtmonth" runat="server" /> <tt:TTtext ID="TXTExtmonth" runat="server" /></div>
<div><asp:Label ID="LTTDProbEffDt" runat="server" /> <ttd:TTDateWeb ID="TTDProbEffDt" runat="server" /> <asp:Label ID="VTTDProbEffDt" runat="server" /></div>
<div><asp:Label ID="LTTDSanctionDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSanctionDt" runat="server" /> <asp:Label ID="VTTDSanctionDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDRelieveDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDRelieveDt" runat="server" /> <asp:Label ID="VTTDRelieveDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOWheRelieve" runat="server" /> <asp:DropDownList ID="CBOWheRelieve" runat="server"><asp:ListItem Value="">&lt;Select&gt;</asp:ListItem><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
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
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
