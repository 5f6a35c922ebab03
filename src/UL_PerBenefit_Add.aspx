<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_PerBenefit_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Performance benefit</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmPerBenefit" runat="server">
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
<div><asp:Label ID="LCBOEmpType" runat="server" /> <asp:DropDownList ID="CBOEmpType" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="P">Permanent</asp:ListItem><asp:ListItem Value="T">Temporary</asp:ListItem><asp:ListItem Value="C">Contract</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpType" runat="server" /></div>
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpNo" runat="server" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
<div><asp:Label ID="LTXTPerBenefitId" runat="server" /> <tt:TTtext ID="TXTPerBenefitId" runat="server" /> <input type="button" id="TTFTXTPerBenefitId" runat="server" value="Find" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LTTDContriDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDContriDt" runat="server" /> <asp:Label ID="VTTDContriDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTContribution" runat="server" /> <tt:TTtext ID="TXTContribution" runat="server" /></div>
<div><asp:Label ID="LTXTContriIncentives" runat="server" /> <tt:TTtext ID="TXTContriIncentives" runat="server" /></div>
<div><asp:Label ID="LCBOInstiName" runat="server" /> <asp:DropDownList ID="CBOInstiName" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="STC">Staff training college</asp:ListItem><asp:ListItem Value="IOB">Institute of banking</asp:ListItem><asp:ListItem Value="OTH">Other institute</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LCBOCourseTyp" runat="server" /> <asp:DropDownList ID="CBOCourseTyp" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="TRN">Training</asp:ListItem><asp:ListItem Value="CER">Certification</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDCourStDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDCourStDt" runat="server" /> <asp:Label ID="VTTDCourStDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDCourEndDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDCourEndDt" runat="server" /> <asp:Label ID="VTTDCourEndDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTPlace" runat="server" /> <tt:TTtext ID="TXTPlace" runat="server" /></div>
<div><asp:Label ID="LTTCFeePaid" runat="server" /> <tt:TTtext ID="TTCFeePaid" runat="server" /></div>
<div><asp:Label ID="LCBOPaidBy" runat="server" /> <asp:DropDownList ID="CBOPaidBy" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="B">Bank</asp:ListItem><asp:ListItem Value="E">Employee</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDPaidDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDPaidDt" runat="server" /> <asp:Label ID="VTTDPaidDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOCertiObtain" runat="server" /> <asp:DropDownList ID="CBOCertiObtain" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDSanctionDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDSanctionDt" runat="server" /> <asp:Label ID="VTTDSanctionDt_TEXT" runat="server" /></div>
<div><wel:Grid ID="GRDNotableContriGrd" runat="server" ColumnControls="TTDContriDt,TXTContribution,TXTContriIncentives" /> <input type="button" id="btnAddToGRDNotableContriGrd" runat="server" value="Add to grid" /> <asp:Label ID="VGRDNotableContriGrd" runat="server" /></div>
<div><wel:Grid ID="GRDTrainingGrd" runat="server" ColumnControls="CBOInstiName,CBOCourseTyp,TTDCourStDt,TTDCourEndDt,TXTPlace,TTCFeePaid,CBOPaidBy,TTDPaidDt,CBOCertiObtain" /> <input type="button" id="btnAddToGRDTrainingGrd" runat="server" value="Add to grid" /> <asp:Label ID="VGRDTrainingGrd" runat="server" /></div>
<div><asp:Label ID="LTTCNewBasic" runat="server" /> <tt:TTtext ID="TTCNewBasic" runat="server" /> <input type="button" id="TTFTTCNewBasic" runat="server" value="Find" /></div>
<div><asp:Label ID="LTTCOldBasic" runat="server" /> <tt:TTtext ID="TTCOldBasic" runat="server" /></div>
<div><asp:Label ID="LTTDEffDt_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEffDt" runat="server" /> <asp:Label ID="VTTDEffDt_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTGN_NotableContribution" runat="server" /></div>
<div><asp:Label ID="LTXTGN_TrainingCourse" runat="server" /></div>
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
