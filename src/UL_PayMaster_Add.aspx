<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_PayMaster_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Pay master</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmPayMaster" runat="server">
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
<div><asp:Label ID="LTXTBranchID" runat="server" /> <tt:TTtext ID="TXTBranchID" runat="server" /> <asp:TextBox ID="DTXTBranchID" runat="server" /> <asp:Label ID="VTXTBranchID" runat="server" /></div>
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpNo" runat="server" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTXTScaleID" runat="server" /> <tt:TTtext ID="TXTScaleID" runat="server" /> <input type="button" id="TTFTXTScaleID" runat="server" value="Find" /> <asp:TextBox ID="DTXTScaleID" runat="server" /> <asp:Label ID="VTXTScaleID" runat="server" /></div>
<div><asp:Label ID="LTTCBsic" runat="server" /> <tt:TTtext ID="TTCBsic" runat="server" /> <input type="button" id="TTFTTCBsic" runat="server" value="Find" /> <asp:TextBox ID="DTTCBsic" runat="server" /> <asp:Label ID="VTTCBsic" runat="server" /></div>
<div><asp:Label ID="LCBOBasic" runat="server" /> <asp:DropDownList ID="CBOBasic" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDValueDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDValueDt" runat="server" /> <asp:Label ID="VTTDValueDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTGN_AllowanceDetails" runat="server" /></div>
<div><asp:Label ID="LTTCSplPay" runat="server" /> <tt:TTtext ID="TTCSplPay" runat="server" /> <input type="button" id="TTFTTCSplPay" runat="server" value="Find" /> <asp:TextBox ID="DTTCSplPay" runat="server" /></div>
<div><asp:Label ID="LTTCCshAllow" runat="server" /> <tt:TTtext ID="TTCCshAllow" runat="server" /></div>
<div><asp:Label ID="LTTDStrDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDStrDt" runat="server" /> <asp:Label ID="VTTDStrDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDEndDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEndDt" runat="server" /> <asp:Label ID="VTTDEndDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOQtrs" runat="server" /> <asp:DropDownList ID="CBOQtrs" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LCBOQrstype" runat="server" /> <asp:DropDownList ID="CBOQrstype" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="B">Bank quarters</asp:ListItem><asp:ListItem Value="L">Leased quarters</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTCQrtAllow" runat="server" /> <tt:TTtext ID="TTCQrtAllow" runat="server" /></div>
<div><asp:Label ID="LCBOHra" runat="server" /> <asp:DropDownList ID="CBOHra" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTCGradPay" runat="server" /> <tt:TTtext ID="TTCGradPay" runat="server" /></div>
<div><asp:Label ID="LTTCNewsAllow" runat="server" /> <tt:TTtext ID="TTCNewsAllow" runat="server" /></div>
<div><asp:Label ID="LTTCSplAlow" runat="server" /> <tt:TTtext ID="TTCSplAlow" runat="server" /></div>
<div><asp:Label ID="LTTCConveyAlow" runat="server" /> <tt:TTtext ID="TTCConveyAlow" runat="server" /></div>
<div><asp:Label ID="LTTCWashalow" runat="server" /> <tt:TTtext ID="TTCWashalow" runat="server" /></div>
<div><asp:Label ID="LTTCGis" runat="server" /> <tt:TTtext ID="TTCGis" runat="server" /></div>
<div><asp:Label ID="Label4" runat="server" Text="Value date" /> <ttd:TTDateWeb ID="TTDGISValueDt" runat="server" /> <asp:Label ID="VTTDGISValueDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTCVpf" runat="server" /> <tt:TTtext ID="TTCVpf" runat="server" /></div>
<div><asp:Label ID="Label5" runat="server" Text="Value date" /> <ttd:TTDateWeb ID="TTDVPFValueDt" runat="server" /> <asp:Label ID="VTTDVPFValueDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTCRd" runat="server" /> <tt:TTtext ID="TTCRd" runat="server" /></div>
<div><asp:Label ID="Label6" runat="server" Text="Value date" /> <ttd:TTDateWeb ID="TTDRDvalueDt" runat="server" /> <asp:Label ID="VTTDRDvalueDt_TEXT" runat="server" /></div>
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
