<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Cus_OthBnkAcct_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ca" Namespace="ComponentArt.Web.UI" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Customer other bank account (view)</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmCus" runat="server">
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
<div><asp:Label ID="LTXTBrId" runat="server" /> <tt:TTtext ID="TXTBrId" runat="server" /> <input type="button" id="TTFTXTBrId" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrId" runat="server" /> <asp:Label ID="VTXTBrId" runat="server" /></div>
<div><asp:Label ID="LTXTCusId" runat="server" /> <tt:TTtext ID="TXTCusId" runat="server" /> <input type="button" id="TTFTXTCusId" runat="server" value="Find" /> <asp:TextBox ID="DTXTCusId" runat="server" /> <asp:Label ID="VTXTCusId" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div>Address <ca:Grid ID="GRDAddress" runat="server" ColumnControls="VLBAcctNo,VLBBnkName,VLBBnkBranch,VLBAcctType,VLBStDate,VLBPrimaryAcct" /> <asp:Label ID="VGRDAddress" runat="server" /> <input type="button" id="btnAddToGRDAddress" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LVLBAcctNo" runat="server" /> <asp:TextBox ID="VLBAcctNo" runat="server" /> <asp:Label ID="VVLBAcctNo" runat="server" /></div>
<div><asp:Label ID="LVLBAcctType" runat="server" /> <asp:TextBox ID="VLBAcctType" runat="server" /> <asp:Label ID="VVLBAcctType" runat="server" /></div>
<div><asp:Label ID="LVLBBnkBranch" runat="server" /> <asp:TextBox ID="VLBBnkBranch" runat="server" /></div>
<div><asp:Label ID="LVLBBnkName" runat="server" /> <asp:TextBox ID="VLBBnkName" runat="server" /></div>
<div><asp:Label ID="LVLBPrimaryAcct" runat="server" /> <asp:TextBox ID="VLBPrimaryAcct" runat="server" /></div>
<div><asp:Label ID="LVLBStDate" runat="server" /> <asp:TextBox ID="VLBStDate" runat="server" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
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
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNAcctTypeHdn" runat="server" />
<input type="hidden" id="HDNBusnsDt" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
