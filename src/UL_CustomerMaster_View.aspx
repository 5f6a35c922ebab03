<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_CustomerMaster_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Customer entity details (view)</title>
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
<div><asp:Label ID="LVLBDOB" runat="server" /> <asp:TextBox ID="VLBDOB" runat="server" /></div>
<div><asp:Label ID="LVLBDtOfLandingIndia" runat="server" /> <asp:TextBox ID="VLBDtOfLandingIndia" runat="server" /> <asp:Label ID="VVLBDtOfLandingIndia" runat="server" /></div>
<div><asp:Label ID="LVLBDtOfLeaving" runat="server" /> <asp:TextBox ID="VLBDtOfLeaving" runat="server" /> <asp:Label ID="VVLBDtOfLeaving" runat="server" /></div>
<div><asp:Label ID="LVLBEducation" runat="server" /> <asp:TextBox ID="VLBEducation" runat="server" /></div>
<div><asp:Label ID="LVLBEmpId" runat="server" /> <asp:TextBox ID="VLBEmpId" runat="server" /> <asp:TextBox ID="DVLBEmpId" runat="server" /> <asp:Label ID="VVLBEmpId" runat="server" /></div>
<div><asp:Label ID="LVLBEmployedIn" runat="server" /> <asp:TextBox ID="VLBEmployedIn" runat="server" /></div>
<div><asp:Label ID="LVLBEmployersName" runat="server" /> <asp:TextBox ID="VLBEmployersName" runat="server" /></div>
<div><asp:Label ID="LVLBGender" runat="server" /> <asp:TextBox ID="VLBGender" runat="server" /></div>
<div><asp:Label ID="LVLBGrade" runat="server" /> <asp:TextBox ID="VLBGrade" runat="server" /></div>
<div><asp:Label ID="LVLBGradeLevel" runat="server" /> <asp:TextBox ID="VLBGradeLevel" runat="server" /></div>
<div><asp:Label ID="LVLBHeadofthefamily" runat="server" /> <asp:TextBox ID="VLBHeadofthefamily" runat="server" /></div>
<div><asp:Label ID="LVLBIdNo" runat="server" /> <asp:TextBox ID="VLBIdNo" runat="server" /> <asp:Label ID="VVLBIdNo" runat="server" /></div>
<div><asp:Label ID="LVLBIdShrtDescr" runat="server" /> <asp:TextBox ID="VLBIdShrtDescr" runat="server" /> <asp:TextBox ID="DVLBIdShrtDescr" runat="server" /> <asp:Label ID="VVLBIdShrtDescr" runat="server" /></div>
<div><asp:Label ID="LVLBIncTaxReq" runat="server" /> <asp:TextBox ID="VLBIncTaxReq" runat="server" /> <asp:Label ID="VVLBIncTaxReq" runat="server" /></div>
<div><asp:Label ID="LVLBInitial" runat="server" /> <asp:TextBox ID="VLBInitial" runat="server" /></div>
<div><asp:Label ID="LVLBInitial_CUS_tDependentDetl" runat="server" /> <asp:TextBox ID="VLBInitial_CUS_tDependentDetl" runat="server" /></div>
<div><asp:Label ID="LVLBIntroBrID" runat="server" /> <asp:TextBox ID="VLBIntroBrID" runat="server" /></div>
<div><asp:Label ID="LVLBIntroducerID" runat="server" /> <asp:TextBox ID="VLBIntroducerID" runat="server" /> <asp:TextBox ID="DVLBIntroducerID" runat="server" /> <asp:Label ID="VVLBIntroducerID" runat="server" /></div>
<div><asp:Label ID="LVLBMaritalStatus" runat="server" /> <asp:TextBox ID="VLBMaritalStatus" runat="server" /> <asp:Label ID="VVLBMaritalStatus" runat="server" /></div>
<div><asp:Label ID="LVLBMemFatHusLName" runat="server" /> <asp:TextBox ID="VLBMemFatHusLName" runat="server" /> <asp:Label ID="VVLBMemFatHusLName" runat="server" /></div>
<div><asp:Label ID="LVLBMemLName" runat="server" /> <asp:TextBox ID="VLBMemLName" runat="server" /> <asp:Label ID="VVLBMemLName" runat="server" /></div>
<div><asp:Label ID="LVLBOccupation" runat="server" /> <asp:TextBox ID="VLBOccupation" runat="server" /> <asp:Label ID="VVLBOccupation" runat="server" /></div>
<div><asp:Label ID="LVLBPanNo" runat="server" /> <asp:TextBox ID="VLBPanNo" runat="server" /> <asp:Label ID="VVLBPanNo" runat="server" /></div>
<div><asp:Label ID="LVLBPlaceOfLanding" runat="server" /> <asp:TextBox ID="VLBPlaceOfLanding" runat="server" /></div>
<div><asp:Label ID="LVLBPrdID" runat="server" /> <asp:TextBox ID="VLBPrdID" runat="server" /> <asp:TextBox ID="DVLBPrdID" runat="server" /> <asp:Label ID="VVLBPrdID" runat="server" /></div>
<div><asp:Label ID="LVLBProffession" runat="server" /> <asp:TextBox ID="VLBProffession" runat="server" /></div>
<div><asp:Label ID="LVLBRepatriateCountry" runat="server" /> <asp:TextBox ID="VLBRepatriateCountry" runat="server" /></div>
<div><asp:Label ID="LVLBSurType" runat="server" /> <asp:TextBox ID="VLBSurType" runat="server" /> <asp:Label ID="VVLBSurType" runat="server" /></div>
<div><asp:Label ID="LVLBTitle" runat="server" /> <asp:TextBox ID="VLBTitle" runat="server" /> <asp:Label ID="VVLBTitle" runat="server" /></div>
<div><asp:Label ID="LVLBTitleShrtDescr" runat="server" /> <asp:TextBox ID="VLBTitleShrtDescr" runat="server" /></div>
<div><asp:Label ID="LVLBWhetherRepatriate" runat="server" /> <asp:TextBox ID="VLBWhetherRepatriate" runat="server" /></div>
<div><asp:Label ID="LVLBWhetherStaff" runat="server" /> <asp:TextBox ID="VLBWhetherStaff" runat="server" /></div>
<div><asp:Label ID="LVLBYrsinService" runat="server" /> <asp:TextBox ID="VLBYrsinService" runat="server" /></div>
<div><asp:Label ID="LMULRemarks" runat="server" /> <asp:TextBox ID="MULRemarks" runat="server" /></div>
<div><asp:Label ID="LVLBAcctCyID" runat="server" /> <asp:TextBox ID="VLBAcctCyID" runat="server" /> <asp:Label ID="VVLBAcctCyID" runat="server" /></div>
<div><asp:Label ID="LVLBAcctID" runat="server" /> <asp:TextBox ID="VLBAcctID" runat="server" /></div>
<div><asp:Label ID="LVLBAltID" runat="server" /> <asp:TextBox ID="VLBAltID" runat="server" /></div>
<div><asp:Label ID="LVLBAnnualIncome" runat="server" /> <asp:TextBox ID="VLBAnnualIncome" runat="server" /></div>
<div><asp:Label ID="LVLBConstCode" runat="server" /> <asp:TextBox ID="VLBConstCode" runat="server" /> <asp:TextBox ID="DVLBConstCode" runat="server" /></div>
<div><asp:Label ID="LVLBConstituent" runat="server" /> <asp:TextBox ID="VLBConstituent" runat="server" /> <asp:TextBox ID="DVLBConstituent" runat="server" /> <asp:Label ID="VVLBConstituent" runat="server" /></div>
<div><asp:Label ID="LVLBCustomerType" runat="server" /> <asp:TextBox ID="VLBCustomerType" runat="server" /></div>
<div><asp:Label ID="LVLBDepndDOB" runat="server" /> <asp:TextBox ID="VLBDepndDOB" runat="server" /> <asp:Label ID="VVLBDepndDOB" runat="server" /></div>
<div><asp:Label ID="LVLBDepndLName" runat="server" /> <asp:TextBox ID="VLBDepndLName" runat="server" /> <asp:Label ID="VVLBDepndLName" runat="server" /></div>
<div><asp:Label ID="LVLBDepndReln" runat="server" /> <asp:TextBox ID="VLBDepndReln" runat="server" /> <asp:Label ID="VVLBDepndReln" runat="server" /></div>
<div><asp:Label ID="LCKLChargeId" runat="server" /> <asp:CheckBoxList ID="CKLChargeId" runat="server" /></div>
<div>Description <wel:Grid ID="GRDDescription" runat="server" ColumnControls="VLBIdShrtDescr,VLBIdNo" /> <asp:Label ID="VGRDDescription" runat="server" /> <input type="button" id="btnAddToGRDDescription" runat="server" value="Add to grid" /></div>
<div>Detail <wel:Grid ID="GRDDetail" runat="server" ColumnControls="VLBTitle,VLBInitial_CUS_tDependentDetl,VLBDepndLName,VLBDepndReln,VLBDepndDOB" /> <asp:Label ID="VGRDDetail" runat="server" /> <input type="button" id="btnAddToGRDDetail" runat="server" value="Add to grid" /></div>
<div><asp:Label ID="LTXTGN_MemberDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_PersonalDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_IntroducerDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_ProofOfIdentity" runat="server" /></div>
<div><asp:Label ID="LTXTGN_ITParticulars" runat="server" /></div>
<div><asp:Label ID="LTXTGN_EmploymentDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_SpecialInformation" runat="server" /></div>
<div><asp:Label ID="LTXTGN_DependentDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Images" runat="server" /></div>
<div><input type="button" id="IMGImage" runat="server" value="Image" /></div>
<div><asp:Label ID="LADDAddress" runat="server" /></div>
<div><asp:Label ID="LIMGImage" runat="server" /></div>
<div><asp:Label ID="VHDNAddressHdn" runat="server" /></div>
<div><input type="button" id="ADDAddress" runat="server" value="Address" /></div>
</div>
<table>
<tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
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
<input type="hidden" id="HDNAcctCharge" runat="server" />
<input type="hidden" id="HDNAddressHdn" runat="server" />
<input type="hidden" id="HDNAddressRdOnly" runat="server" />
<input type="hidden" id="HDNAutoNum" runat="server" />
<input type="hidden" id="HDNBusnsDate" runat="server" />
<input type="button" id="btnHidden" runat="server" hidden="hidden" />
<input type="button" id="btnGHUHidden" runat="server" hidden="hidden" />
<input type="button" id="btnHdnErrMsg" runat="server" hidden="hidden" />
<input type="button" id="btnToolHidden" runat="server" hidden="hidden" />
</form>
</body>
</html>
