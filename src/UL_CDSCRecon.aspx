<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_CDSCRecon" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<!DOCTYPE html>
<html>
<head><title>Customer reconciliation</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmCDSCRecon" runat="server">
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
<div><asp:Label ID="LTXTBrId" runat="server" /> <tt:TTtext ID="TXTBrId" runat="server" /> <input type="button" id="TTFTXTBrId" runat="server" value="Find" /> <asp:TextBox ID="DTXTBrId" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div>DTXTCusID <asp:TextBox ID="DTXTCusID" runat="server" /></div>
<div>DepndLName <tt:TTtext ID="TXTDepndLName" runat="server" /></div>
<asp:GridView ID="grid1" runat="server" AutoGenerateColumns="false" DataKeyNames="CusID" AllowPaging="true" PageSize="10" OnPageIndexChanging="gridview_PageIndexChange">
<Columns>
<asp:BoundField DataField="CusID" HeaderText="Customer" />
<asp:BoundField DataField="MemLName" HeaderText="Name" />
<asp:TemplateField HeaderText="CDSC"><ItemTemplate><asp:DropDownList ID="ddlcdsc" runat="server"><asp:ListItem Value="N">No</asp:ListItem><asp:ListItem Value="Y">Yes</asp:ListItem></asp:DropDownList></ItemTemplate></asp:TemplateField>
</Columns>
</asp:GridView>
<div><input type="button" id="btnAddToGRDDescription" runat="server" value="Add to grid" /></div>
<div><input type="button" id="btnAddToGRDDetail" runat="server" value="Add to grid" /></div>
<div><asp:Button ID="upt" runat="server" Text="Update" /></div>
<div><asp:Button ID="save" runat="server" Text="Save" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="hidden" id="HdnErrMsgTxt" runat="server" />
<input type="hidden" id="HdnMenuID" runat="server" />
<input type="hidden" id="HdnScreenID" runat="server" />
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="hdndt" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNAddressHdn" runat="server" />
<input type="hidden" id="HDNAddressRdOnly" runat="server" />
<input type="hidden" id="HDNAutoNum" runat="server" />
<input type="hidden" id="HDNBusnsDate" runat="server" />
<input type="hidden" id="HDNCheckSum" runat="server" />
<input type="hidden" id="HDNConstypeHdn" runat="server" />
<input type="hidden" id="HDNImageHdn" runat="server" />
<input type="hidden" id="HDNMnuID" runat="server" />
<input type="hidden" id="HDNNewCusID" runat="server" />
<input type="hidden" id="HDNOprBrId" runat="server" />
<input type="hidden" id="HDNScrMVal" runat="server" />
<input type="hidden" id="HDNShrType" runat="server" />
<input type="hidden" id="HDNSNo" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
