<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_CrDetail_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Career details</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmCrDetail" runat="server">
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
<div id="divKeyF" runat="server">
<div><asp:Label ID="LTXTBranchID" runat="server" /> <tt:TTtext ID="TXTBranchID" runat="server" /> <asp:TextBox ID="DTXTBranchID" runat="server" /> <asp:Label ID="VTXTBranchID" runat="server" /></div>
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpNo" runat="server" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTGN_PreviousExperience" runat="server" /></div>
<div><asp:Label ID="LTXTOrgNme" runat="server" /> <tt:TTtext ID="TXTOrgNme" runat="server" /></div>
<div><asp:Label ID="LTXTPstHld" runat="server" /> <tt:TTtext ID="TXTPstHld" runat="server" /></div>
<div><asp:Label ID="LTXTplace" runat="server" /> <tt:TTtext ID="TXTplace" runat="server" /></div>
<div><asp:Label ID="LTTDSrStrDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSrStrDt" runat="server" /> <asp:Label ID="VTTDSrStrDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDSrEndDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSrEndDt" runat="server" /> <asp:Label ID="VTTDSrEndDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTReason" runat="server" /> <tt:TTtext ID="TXTReason" runat="server" /></div>
<div><wel:Grid ID="GRDGrdservice" runat="server" ColumnControls="TXTOrgNme,TXTPstHld,TXTplace,TTDSrStrDt,TTDSrEndDt,TXTReason" /> <asp:Label ID="VGRDGrdservice" runat="server" /> <input type="button" id="btnAddToGRDGrdservice" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LTXTGN_TransferDetails" runat="server" /></div>
<div><asp:Label ID="LCBOOptype" runat="server" /> <asp:DropDownList ID="CBOOptype" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="TR">Transfer</asp:ListItem><asp:ListItem Value="PR">Promotion</asp:ListItem><asp:ListItem Value="RD">Redesignation</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDfrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDfrmDt" runat="server" /> <asp:Label ID="VTTDfrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDToDt" runat="server" /> <asp:Label ID="VTTDToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTBranch" runat="server" /> <tt:TTtext ID="TXTBranch" runat="server" /> <input type="button" id="TTFTXTBranch" runat="server" value="Find" /></div>
<div><asp:Label ID="LCBODesig" runat="server" /> <asp:DropDownList ID="CBODesig" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="CLK">Clerk</asp:ListItem><asp:ListItem Value="OFF">Officer</asp:ListItem><asp:ListItem Value="MGR">Manager</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LCBOProb" runat="server" /> <asp:DropDownList ID="CBOProb" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTCBasic" runat="server" /> <tt:TTtext ID="TTCBasic" runat="server" /></div>
<div><wel:Grid ID="GRDGrdtrans" runat="server" ColumnControls="CBOOptype,TTDfrmDt,TTDToDt,TXTBranch,CBODesig,CBOProb,TTCBasic" /> <asp:Label ID="VGRDGrdtrans" runat="server" /> <input type="button" id="btnAddToGRDGrdtrans" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LTXTGN_DeputationDetails" runat="server" /></div>
<div><asp:Label ID="LCBODepTo" runat="server" /> <asp:DropDownList ID="CBODepTo" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="HO">Head office</asp:ListItem><asp:ListItem Value="OB">Other bank</asp:ListItem><asp:ListItem Value="GV">Government</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDDepFrmDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDepFrmDt" runat="server" /> <asp:Label ID="VTTDDepFrmDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDepToDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDepToDt" runat="server" /> <asp:Label ID="VTTDDepToDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTposition" runat="server" /> <tt:TTtext ID="TXTposition" runat="server" /></div>
<div><asp:Label ID="LCBOPayDran" runat="server" /> <asp:DropDownList ID="CBOPayDran" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="P">Parent office</asp:ListItem><asp:ListItem Value="D">Deputed office</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTCDepAllow" runat="server" /> <tt:TTtext ID="TTCDepAllow" runat="server" /></div>
<div><asp:Label ID="LCaption" runat="server" /></div>
</div>
<table>
<tr><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
