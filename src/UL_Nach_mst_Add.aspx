<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Nach_mst_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>NACH mandate</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmUL_Nach_mst_Add" runat="server">
<div><asp:Label ID="LBLCmpName" runat="server" /></div>
<table><tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td id="tdMenuPath" runat="server"></td></tr></table>
<div><input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div><input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="btnChildMnu" runat="server" value="Child menu" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Sign out" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /></div>
<div><asp:Xml ID="Xml1" runat="server" /></div>
<div><asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/ChildMenu.xslt" /></div>
<div><asp:Label ID="LTXTPGCaption" runat="server" /></div>
<div id="divDet" runat="server"></div>
<div id="divKeyF" runat="server"></div>
<div><asp:Label ID="LTTDExpiryDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDExpiryDate" runat="server" /> <asp:Label ID="VTTDExpiryDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDJoinDate_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDJoinDate" runat="server" /> <asp:Label ID="VTTDJoinDate_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTAcctID" runat="server" /> <tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="TTFTXTAcctID" /></div>
<div><asp:Label ID="LTXTAcct" runat="server" /> <tt:TTtext ID="TXTAcct" runat="server" /> <input type="button" id="TTFTXTAcct" runat="server" value="TTFTXTAcct" /></div>
<div><asp:Label ID="LTXTNACAcct" runat="server" /> <tt:TTtext ID="TXTNACAcct" runat="server" /></div>
<div><tt:TTtext ID="TXTunique" runat="server" /></div>
<div><asp:Label ID="LTXTAgentName" runat="server" /> <tt:TTtext ID="TXTAgentName" runat="server" /></div>
<div><asp:Label ID="LTXTBrID" runat="server" /> <tt:TTtext ID="TXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="TTFTXTBrID" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /></div>
<div><tt:TTtext ID="TXTTelephone" runat="server" /></div>
<div><asp:Label ID="LTXTMobileno" runat="server" /> <tt:TTtext ID="TXTMobileno" runat="server" /></div>
<div><asp:Label ID="LTXTMandate" runat="server" /> <tt:TTtext ID="TXTMandate" runat="server" /></div>
<div><ttd:TTDateWeb ID="TTDMandate" runat="server" /></div>
<div><asp:Label ID="LTXTStart" runat="server" /> <ttd:TTDateWeb ID="TXTStart" runat="server" /></div>
<div><asp:Label ID="LTXTEnd" runat="server" /> <ttd:TTDateWeb ID="TXTEnd" runat="server" /></div>
<div><asp:Label ID="LTXTCustadd" runat="server" /> <tt:TTtext ID="TXTCustadd" runat="server" /></div>
<div><asp:Label ID="LTXTCommisnAmt" runat="server" /> <tt:TTtext ID="TXTCommisnAmt" runat="server" /></div>
<div><asp:Label ID="LTXTLimitBRID" runat="server" /> <tt:TTtext ID="TXTLimitBRID" runat="server" /></div>
<div><asp:Label ID="LCHKPrimary" runat="server" /> <asp:CheckBox ID="CHKPrimary" runat="server" /></div>
<div><tt:TTtext ID="TXTSponser" runat="server" /></div>
<div><tt:TTtext ID="TXTUtility" runat="server" /></div>
<div><tt:TTtext ID="TXTNutility" runat="server" /></div>
<div><asp:Label ID="LTXTFY1" runat="server" /> <tt:TTtext ID="TXTFY1" runat="server" /></div>
<div><asp:Label ID="LTXTFY2" runat="server" /> <tt:TTtext ID="TXTFY2" runat="server" /></div>
<div><asp:Label ID="LTXTFY3" runat="server" /> <tt:TTtext ID="TXTFY3" runat="server" /></div>
<div><asp:Label ID="LTXTFY4" runat="server" /> <tt:TTtext ID="TXTFY4" runat="server" /></div>
<div><asp:Label ID="LTXTFY5" runat="server" /> <tt:TTtext ID="TXTFY5" runat="server" /></div>
<div><asp:Label ID="LTXTFY6" runat="server" /> <tt:TTtext ID="TXTFY6" runat="server" /></div>
<div><wel:Grid ID="GRDDSADet" runat="server" /> <input type="button" id="btnAddToGRDDSADet" runat="server" value="btnAddToGRDDSADet" /></div>
<div><asp:Label ID="LTXTConstCode" runat="server" /> <tt:TTtext ID="TXTConstCode" runat="server" /> <asp:Label ID="VTXTConstCode" runat="server" /></div>
<div><asp:Label ID="LTXTProof" runat="server" /> <tt:TTtext ID="TXTProof" runat="server" /></div>
<div><asp:Label ID="LCBOAgentStatus" runat="server" /> <asp:DropDownList ID="CBOAgentStatus" runat="server" /></div>
<div><asp:DropDownList ID="CBONatrserv" runat="server" /></div>
<div><asp:Label ID="LTXTFatherName" runat="server" /> <tt:TTtext ID="TXTFatherName" runat="server" /></div>
<div><asp:Label ID="LTXTAction" runat="server" /> <tt:TTtext ID="TXTAction" runat="server" /></div>
<div><asp:Label ID="LTXTdebitamt" runat="server" /> <tt:TTtext ID="TXTdebitamt" runat="server" /></div>
<div><asp:Label ID="LTXTMaxamt" runat="server" /> <tt:TTtext ID="TXTMaxamt" runat="server" /></div>
<div><tt:TTtext ID="TXTLegacct" runat="server" /></div>
<div><tt:TTtext ID="TXTNacus" runat="server" /></div>
<div><asp:Label ID="LTXTBname" runat="server" /> <tt:TTtext ID="TXTBname" runat="server" /></div>
<div><asp:Label ID="LTXTFre" runat="server" /> <tt:TTtext ID="TXTFre" runat="server" /></div>
<div><asp:Label ID="LTXTEmail" runat="server" /> <asp:TextBox ID="TXTEmail" runat="server" /></div>
<div><asp:TextBox ID="TxtApprove" runat="server" /></div>
<div><asp:TextBox ID="TXTTDSSECTION" runat="server" /></div>
<div><asp:TextBox ID="TXTELIPERC" runat="server" /></div>
<div><asp:TextBox ID="TXTELIGOV" runat="server" /></div>
<div><asp:TextBox ID="TXTPERC" runat="server" /></div>
<div><asp:TextBox ID="TXTREGNO" runat="server" /></div>
<div><asp:Label ID="LTXTImage" runat="server" /> <asp:TextBox ID="TXTImage" runat="server" /></div>
<div><asp:TextBox ID="TXTPrdID" runat="server" /></div>
<div><asp:Label ID="LTXTBank" runat="server" /> <tt:TTtext ID="TXTBank" runat="server" /></div>
<div><asp:Label ID="LTXTBranch" runat="server" /> <tt:TTtext ID="TXTBranch" runat="server" /></div>
<div><asp:Label ID="LTXTAcctno" runat="server" /> <tt:TTtext ID="TXTAcctno" runat="server" /></div>
<div><asp:DropDownList ID="CBOEligible" runat="server" /></div>
<div><asp:DropDownList ID="CBOActype" runat="server" /></div>
<div><asp:DropDownList ID="TTDSday" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="1">1</asp:ListItem><asp:ListItem Value="2">2</asp:ListItem><asp:ListItem Value="3">3</asp:ListItem><asp:ListItem Value="4">4</asp:ListItem><asp:ListItem Value="5">5</asp:ListItem><asp:ListItem Value="6">6</asp:ListItem><asp:ListItem Value="7">7</asp:ListItem><asp:ListItem Value="8">8</asp:ListItem><asp:ListItem Value="9">9</asp:ListItem><asp:ListItem Value="10">10</asp:ListItem><asp:ListItem Value="11">11</asp:ListItem><asp:ListItem Value="12">12</asp:ListItem><asp:ListItem Value="13">13</asp:ListItem><asp:ListItem Value="14">14</asp:ListItem><asp:ListItem Value="15">15</asp:ListItem><asp:ListItem Value="16">16</asp:ListItem><asp:ListItem Value="17">17</asp:ListItem><asp:ListItem Value="18">18</asp:ListItem><asp:ListItem Value="19">19</asp:ListItem><asp:ListItem Value="20">20</asp:ListItem><asp:ListItem Value="21">21</asp:ListItem><asp:ListItem Value="22">22</asp:ListItem><asp:ListItem Value="23">23</asp:ListItem><asp:ListItem Value="24">24</asp:ListItem><asp:ListItem Value="25">25</asp:ListItem><asp:ListItem Value="26">26</asp:ListItem><asp:ListItem Value="27">27</asp:ListItem><asp:ListItem Value="28">28</asp:ListItem><asp:ListItem Value="29">29</asp:ListItem><asp:ListItem Value="30">30</asp:ListItem><asp:ListItem Value="31">31</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="TTDSMonth" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="1">1</asp:ListItem><asp:ListItem Value="2">2</asp:ListItem><asp:ListItem Value="3">3</asp:ListItem><asp:ListItem Value="4">4</asp:ListItem><asp:ListItem Value="5">5</asp:ListItem><asp:ListItem Value="6">6</asp:ListItem><asp:ListItem Value="7">7</asp:ListItem><asp:ListItem Value="8">8</asp:ListItem><asp:ListItem Value="9">9</asp:ListItem><asp:ListItem Value="10">10</asp:ListItem><asp:ListItem Value="11">11</asp:ListItem><asp:ListItem Value="12">12</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="TTDSYear" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="2020">2020</asp:ListItem><asp:ListItem Value="2021">2021</asp:ListItem><asp:ListItem Value="2022">2022</asp:ListItem><asp:ListItem Value="2023">2023</asp:ListItem><asp:ListItem Value="2024">2024</asp:ListItem><asp:ListItem Value="2025">2025</asp:ListItem><asp:ListItem Value="2026">2026</asp:ListItem><asp:ListItem Value="2027">2027</asp:ListItem><asp:ListItem Value="2028">2028</asp:ListItem><asp:ListItem Value="2029">2029</asp:ListItem><asp:ListItem Value="2030">2030</asp:ListItem><asp:ListItem Value="2031">2031</asp:ListItem><asp:ListItem Value="2032">2032</asp:ListItem><asp:ListItem Value="2033">2033</asp:ListItem><asp:ListItem Value="2034">2034</asp:ListItem><asp:ListItem Value="2035">2035</asp:ListItem><asp:ListItem Value="2036">2036</asp:ListItem><asp:ListItem Value="2037">2037</asp:ListItem><asp:ListItem Value="2038">2038</asp:ListItem><asp:ListItem Value="2039">2039</asp:ListItem><asp:ListItem Value="2040">2040</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="TTDEday" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="1">1</asp:ListItem><asp:ListItem Value="2">2</asp:ListItem><asp:ListItem Value="3">3</asp:ListItem><asp:ListItem Value="4">4</asp:ListItem><asp:ListItem Value="5">5</asp:ListItem><asp:ListItem Value="6">6</asp:ListItem><asp:ListItem Value="7">7</asp:ListItem><asp:ListItem Value="8">8</asp:ListItem><asp:ListItem Value="9">9</asp:ListItem><asp:ListItem Value="10">10</asp:ListItem><asp:ListItem Value="11">11</asp:ListItem><asp:ListItem Value="12">12</asp:ListItem><asp:ListItem Value="13">13</asp:ListItem><asp:ListItem Value="14">14</asp:ListItem><asp:ListItem Value="15">15</asp:ListItem><asp:ListItem Value="16">16</asp:ListItem><asp:ListItem Value="17">17</asp:ListItem><asp:ListItem Value="18">18</asp:ListItem><asp:ListItem Value="19">19</asp:ListItem><asp:ListItem Value="20">20</asp:ListItem><asp:ListItem Value="21">21</asp:ListItem><asp:ListItem Value="22">22</asp:ListItem><asp:ListItem Value="23">23</asp:ListItem><asp:ListItem Value="24">24</asp:ListItem><asp:ListItem Value="25">25</asp:ListItem><asp:ListItem Value="26">26</asp:ListItem><asp:ListItem Value="27">27</asp:ListItem><asp:ListItem Value="28">28</asp:ListItem><asp:ListItem Value="29">29</asp:ListItem><asp:ListItem Value="30">30</asp:ListItem><asp:ListItem Value="31">31</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="TTDEmonth" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="1">1</asp:ListItem><asp:ListItem Value="2">2</asp:ListItem><asp:ListItem Value="3">3</asp:ListItem><asp:ListItem Value="4">4</asp:ListItem><asp:ListItem Value="5">5</asp:ListItem><asp:ListItem Value="6">6</asp:ListItem><asp:ListItem Value="7">7</asp:ListItem><asp:ListItem Value="8">8</asp:ListItem><asp:ListItem Value="9">9</asp:ListItem><asp:ListItem Value="10">10</asp:ListItem><asp:ListItem Value="11">11</asp:ListItem><asp:ListItem Value="12">12</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="TTDEyear" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="2020">2020</asp:ListItem><asp:ListItem Value="2021">2021</asp:ListItem><asp:ListItem Value="2022">2022</asp:ListItem><asp:ListItem Value="2023">2023</asp:ListItem><asp:ListItem Value="2024">2024</asp:ListItem><asp:ListItem Value="2025">2025</asp:ListItem><asp:ListItem Value="2026">2026</asp:ListItem><asp:ListItem Value="2027">2027</asp:ListItem><asp:ListItem Value="2028">2028</asp:ListItem><asp:ListItem Value="2029">2029</asp:ListItem><asp:ListItem Value="2030">2030</asp:ListItem><asp:ListItem Value="2031">2031</asp:ListItem><asp:ListItem Value="2032">2032</asp:ListItem><asp:ListItem Value="2033">2033</asp:ListItem><asp:ListItem Value="2034">2034</asp:ListItem><asp:ListItem Value="2035">2035</asp:ListItem><asp:ListItem Value="2036">2036</asp:ListItem><asp:ListItem Value="2037">2037</asp:ListItem><asp:ListItem Value="2038">2038</asp:ListItem><asp:ListItem Value="2039">2039</asp:ListItem><asp:ListItem Value="2040">2040</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="TTDCycle" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="Monthly">Monthly</asp:ListItem><asp:ListItem Value="Quarterly">Quarterly</asp:ListItem><asp:ListItem Value="Half yearly">Half yearly</asp:ListItem><asp:ListItem Value="Yearly">Yearly</asp:ListItem></asp:DropDownList></div>
<div><asp:DropDownList ID="CBOTDSSECTION" runat="server" /></div>
<div><asp:DropDownList ID="CBOResidential" runat="server" /></div>
<div><asp:TextBox ID="TXTGlHeadID" runat="server" /></div>
<div><input type="button" id="TTFNACAcct" runat="server" value="TTFNACAcct" /></div>
<div><asp:Label ID="LTXTStday" runat="server" /></div>
<div><asp:Label ID="LTXTEday" runat="server" /></div>
<div><asp:Label ID="LTXTtdssec" runat="server" /></div>
<div><asp:Label ID="LTXTSTPERCEN" runat="server" /></div>
<div><asp:Label ID="LTXTSTELPERGOV" runat="server" /></div>
<div><asp:Label ID="LTXTRegno" runat="server" /></div>
<div><asp:Label ID="LTXTSTEPER" runat="server" /></div>
<div><asp:Label ID="LTXTAddress1" runat="server" /></div>
<div><asp:Label ID="LTXTAddress2" runat="server" /></div>
<div><asp:Label ID="LTXTAddress3" runat="server" /></div>
<div><asp:Label ID="LTXTCity" runat="server" /></div>
<div><asp:Label ID="LTXTState" runat="server" /></div>
<div><asp:Label ID="LTXTLegaacct" runat="server" /></div>
<div><asp:Label ID="LTXTResidential" runat="server" /></div>
<div><asp:Label ID="msgvalue" runat="server" /></div>
<div><asp:Label ID="sbProcess" runat="server" /></div>
<div><asp:Label ID="LTXTNatrserv" runat="server" /></div>
<div><asp:Label ID="LTXTAgentID" runat="server" /></div>
<div><asp:Label ID="LTXTActype" runat="server" /></div>
<div><asp:Label ID="LTXTIfsc" runat="server" /></div>
<div><asp:Label ID="LTXTelephone" runat="server" /></div>
<div><asp:Label ID="LTXTTDSLimit" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HDNnature" runat="server" />
<input type="hidden" id="HDNeligible" runat="server" />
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
<input type="hidden" id="excycleid" runat="server" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
