<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_CustomerMaster_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Customer entity details</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmCustomerMaster" runat="server">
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
<div><asp:Label ID="LTXTCusID" runat="server" /> <tt:TTtext ID="TXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="Find" /> <asp:TextBox ID="DTXTCusID" runat="server" /> <asp:Label ID="VTXTCusID" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LCBOProffession" runat="server" /> <asp:DropDownList ID="CBOProffession" runat="server" /></div>
<div><asp:Label ID="LCBOSurType" runat="server" /> <asp:DropDownList ID="CBOSurType" runat="server" /> <asp:Label ID="VCBOSurType" runat="server" /></div>
<div><asp:Label ID="LCBOTitle" runat="server" /> <asp:DropDownList ID="CBOTitle" runat="server" /> <asp:Label ID="VCBOTitle" runat="server" /></div>
<div><asp:Label ID="LCBOTitleShrtDescr" runat="server" /> <asp:DropDownList ID="CBOTitleShrtDescr" runat="server" /></div>
<div><asp:Label ID="LCBOWhetherRepatriate" runat="server" /> <asp:DropDownList ID="CBOWhetherRepatriate" runat="server" /> <asp:Label ID="VCBOWhetherRepatriate" runat="server" /></div>
<div><asp:Label ID="LCBOWhetherStaff" runat="server" /> <asp:DropDownList ID="CBOWhetherStaff" runat="server" /></div>
<div><asp:Label ID="LCKLChargeId" runat="server" /> <asp:CheckBoxList ID="CKLChargeId" runat="server" /></div>
<div>Description <wel:Grid ID="GRDDescription" runat="server" ColumnControls="TXTIdShrtDescr,TXTIdNo" /> <asp:Label ID="VGRDDescription" runat="server" /> <input type="button" id="btnAddToGRDDescription" runat="server" value="Add to grid" /></div>
<div>Detail <wel:Grid ID="GRDDetail" runat="server" ColumnControls="CBOTitle,TXTInitial_CUS_tDependentDetl,TXTDepndLName,CBODepndReln,TTDDepndDOB" /> <asp:Label ID="VGRDDetail" runat="server" /> <input type="button" id="btnAddToGRDDetail" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LLBLAcctID" runat="server" /> <asp:TextBox ID="LBLAcctID" runat="server" /></div>
<div><asp:Label ID="LMULRemarks" runat="server" /> <asp:TextBox ID="MULRemarks" runat="server" /></div>
<div><asp:Label ID="LTTDDepndDOB_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDepndDOB" runat="server" /> <asp:Label ID="VTTDDepndDOB_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDExpemFr_Text" runat="server" /> <ttd:TTDateWeb ID="TTDExpemFr" runat="server" /></div>
<div><asp:Label ID="LTTDExpemto_Text" runat="server" /> <ttd:TTDateWeb ID="TTDExpemto" runat="server" /></div>
<div><asp:Label ID="LTTDDOB_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDOB" runat="server" /> <asp:Label ID="VTTDDOB_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDtOfLandingIndia_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDtOfLandingIndia" runat="server" /> <asp:Label ID="VTTDDtOfLandingIndia_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDDtOfLeaving_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDtOfLeaving" runat="server" /> <asp:Label ID="VTTDDtOfLeaving_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTNYrsinService" runat="server" /> <tt:TTtext ID="TTNYrsinService" runat="server" /></div>
<div><asp:Label ID="LTXTAltID" runat="server" /> <tt:TTtext ID="TXTAltID" runat="server" /> <input type="button" id="TTFTXTAltID" runat="server" value="Find" /></div>
<div><asp:Label ID="LTXTConstCode" runat="server" /> <tt:TTtext ID="TXTConstCode" runat="server" /> <input type="button" id="TTFTXTConstCode" runat="server" value="Find" /> <asp:TextBox ID="DTXTConstCode" runat="server" /> <asp:Label ID="VTXTConstCode" runat="server" /></div>
<div><asp:Label ID="LTXTConstituent" runat="server" /> <tt:TTtext ID="TXTConstituent" runat="server" /> <input type="button" id="TTFTXTConstituent" runat="server" value="Find" /> <asp:TextBox ID="DTXTConstituent" runat="server" /> <asp:Label ID="VTXTConstituent" runat="server" /></div>
<div><asp:Label ID="LTXTDepndLName" runat="server" /> <tt:TTtext ID="TXTDepndLName" runat="server" /> <asp:Label ID="VTXTDepndLName" runat="server" /></div>
<div><asp:Label ID="LTXTEmpId" runat="server" /> <tt:TTtext ID="TXTEmpId" runat="server" /> <input type="button" id="TTFTXTEmpId" runat="server" value="Find" /> <asp:TextBox ID="DTXTEmpId" runat="server" /> <asp:Label ID="VTXTEmpId" runat="server" /></div>
<div><asp:Label ID="LTXTEmployersName" runat="server" /> <tt:TTtext ID="TXTEmployersName" runat="server" /></div>
<div><asp:Label ID="LTXTIdNo" runat="server" /> <tt:TTtext ID="TXTIdNo" runat="server" /> <asp:Label ID="VTXTIdNo" runat="server" /></div>
<div><asp:Label ID="LTXTIdShrtDescr" runat="server" /> <tt:TTtext ID="TXTIdShrtDescr" runat="server" /> <input type="button" id="TTFTXTIdShrtDescr" runat="server" value="Find" /> <asp:TextBox ID="DTXTIdShrtDescr" runat="server" /> <asp:Label ID="VTXTIdShrtDescr" runat="server" /></div>
<div><asp:Label ID="LTXTInitial" runat="server" /> <tt:TTtext ID="TXTInitial" runat="server" /></div>
<div><asp:Label ID="LTXTInitial_CUS_tDependentDetl" runat="server" /> <tt:TTtext ID="TXTInitial_CUS_tDependentDetl" runat="server" /></div>
<div><asp:Label ID="LTXTIntroBrID" runat="server" /> <tt:TTtext ID="TXTIntroBrID" runat="server" /> <input type="button" id="TTFTXTIntroBrID" runat="server" value="Find" /> <asp:TextBox ID="DTXTIntroBrID" runat="server" /> <asp:Label ID="VTXTIntroBrID" runat="server" /></div>
<div><asp:Label ID="LTXTIntroducerID" runat="server" /> <tt:TTtext ID="TXTIntroducerID" runat="server" /> <input type="button" id="TTFTXTIntroducerID" runat="server" value="Find" /> <asp:TextBox ID="DTXTIntroducerID" runat="server" /> <asp:Label ID="VTXTIntroducerID" runat="server" /></div>
<div><asp:Label ID="LTXTMemFatHusLName" runat="server" /> <tt:TTtext ID="TXTMemFatHusLName" runat="server" /> <asp:Label ID="VTXTMemFatHusLName" runat="server" /></div>
<div><asp:Label ID="LTXTMemLName" runat="server" /> <tt:TTtext ID="TXTMemLName" runat="server" /> <asp:Label ID="VTXTMemLName" runat="server" /></div>
<div>Disco <tt:TTtext ID="TXTDisco" runat="server" /> <asp:Label ID="VTXTDisco" runat="server" /></div>
<div><asp:Label ID="LTXTGSTNo" runat="server" /> <tt:TTtext ID="TXTGSTNo" runat="server" /> <asp:Label ID="VTXTGSTNo" runat="server" /></div>
<div><asp:Label ID="LTXTPanNo" runat="server" /> <tt:TTtext ID="TXTPanNo" runat="server" /> <asp:Label ID="VTXTPanNo" runat="server" /></div>
<div><asp:Label ID="LTXTPlaceOfLanding" runat="server" /> <tt:TTtext ID="TXTPlaceOfLanding" runat="server" /></div>
<div><asp:Label ID="LTXTPrdID" runat="server" /> <tt:TTtext ID="TXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="Find" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <asp:Label ID="VTXTPrdID" runat="server" /></div>
<div><asp:Label ID="LTXTRepatriateCountry" runat="server" /> <tt:TTtext ID="TXTRepatriateCountry" runat="server" /></div>
<div><asp:Label ID="LCBOAcctCyID" runat="server" /> <asp:DropDownList ID="CBOAcctCyID" runat="server" /> <asp:Label ID="VCBOAcctCyID" runat="server" /></div>
<div><asp:Label ID="LCBOAnnualIncome" runat="server" /> <asp:DropDownList ID="CBOAnnualIncome" runat="server" /></div>
<div><asp:Label ID="LCBOCustomerType" runat="server" /> <asp:DropDownList ID="CBOCustomerType" runat="server" /> <asp:Label ID="VCBOCustomerType" runat="server" /></div>
<div><asp:Label ID="LCBODepndReln" runat="server" /> <asp:DropDownList ID="CBODepndReln" runat="server" /> <asp:Label ID="VCBODepndReln" runat="server" /></div>
<div><asp:Label ID="LCBOEducation" runat="server" /> <asp:DropDownList ID="CBOEducation" runat="server" /></div>
<div><asp:Label ID="LCBOEmployedIn" runat="server" /> <asp:DropDownList ID="CBOEmployedIn" runat="server" /></div>
<div><asp:Label ID="LCBOGender" runat="server" /> <asp:DropDownList ID="CBOGender" runat="server" /> <asp:Label ID="VCBOGender" runat="server" /></div>
<div><asp:Label ID="LCBOGrade" runat="server" /> <asp:DropDownList ID="CBOGrade" runat="server" /></div>
<div><asp:Label ID="LCBOGradeLevel" runat="server" /> <asp:DropDownList ID="CBOGradeLevel" runat="server" /></div>
<div><asp:Label ID="LCBOHeadofthefamily" runat="server" /> <asp:DropDownList ID="CBOHeadofthefamily" runat="server" /></div>
<div><asp:Label ID="LCBOGSTFlag" runat="server" /> <asp:DropDownList ID="CBOGSTFlag" runat="server"><asp:ListItem Value="N">No</asp:ListItem><asp:ListItem Value="Y">Yes</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOGSTFlag" runat="server" /></div>
<div><asp:Label ID="LCBORelapar" runat="server" /> <asp:DropDownList ID="CBORelapar" runat="server"><asp:ListItem Value="N">No</asp:ListItem><asp:ListItem Value="Y">Yes</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBORelapar" runat="server" /></div>
<div><asp:Label ID="LCBOIncTaxReq" runat="server" /> <asp:DropDownList ID="CBOIncTaxReq" runat="server" /> <asp:Label ID="VCBOIncTaxReq" runat="server" /></div>
<div><asp:Label ID="LCBOMaritalStatus" runat="server" /> <asp:DropDownList ID="CBOMaritalStatus" runat="server" /> <asp:Label ID="VCBOMaritalStatus" runat="server" /></div>
<div><asp:Label ID="LCBOOccupation" runat="server" /> <asp:DropDownList ID="CBOOccupation" runat="server" /> <asp:Label ID="VCBOOccupation" runat="server" /></div>
<div><input type="button" id="IMGImage" runat="server" value="Image" /></div>
<div><asp:Label ID="LADDAddress" runat="server" /></div>
<div><asp:Label ID="LIMGImage" runat="server" /></div>
<div><asp:Label ID="LTXTDisc" runat="server" /></div>
<div><input type="button" id="TTFTXTIFIC_CODE" runat="server" value="Find" /></div>
<div><asp:Label ID="VADDAddress" runat="server" /></div>
<div><asp:Label ID="VHDNAddressHdn" runat="server" /></div>
<div><input type="button" id="ADDAddress" runat="server" value="Address" /></div>
<div><asp:Label ID="LTXTGN_MemberDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_IntroducerDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_ProofOfIdentity" runat="server" /></div>
<div><asp:Label ID="LTXTGN_ITParticulars" runat="server" /></div>
<div><asp:Label ID="LTXTGN_EmploymentDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_SpecialInformation" runat="server" /></div>
<div><asp:Label ID="LTXTGN_PersonalDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_DependentDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Images" runat="server" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<input type="hidden" id="HDNAcctCharge" runat="server" />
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
