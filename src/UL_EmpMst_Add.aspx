<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_EmpMst_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="stubs" %>
<%@ Register TagPrefix="ttd" Namespace="TTDateWeb.TTControl" Assembly="stubs" %>
<%@ Register TagPrefix="wel" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Employee master</title>
<script type="text/javascript" src="/Includes/TTScript.js"></script>
</head>
<body>
<form id="frmEmpMst" runat="server">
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
<div><asp:Label ID="LCBOEmpType" runat="server" /> <asp:DropDownList ID="CBOEmpType" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="P">Permanent</asp:ListItem><asp:ListItem Value="T">Temporary</asp:ListItem><asp:ListItem Value="C">Contract</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpType" runat="server" /></div>
<div><asp:Label ID="LTXTEmpNo" runat="server" /> <tt:TTtext ID="TXTEmpNo" runat="server" /> <input type="button" id="TTFTXTEmpNo" runat="server" value="Find" /> <asp:Label ID="VTXTEmpNo" runat="server" /></div>
</div>
<div id="divDet" runat="server">
<div><asp:Label ID="LCBOWheRep" runat="server" /> <asp:DropDownList ID="CBOWheRep" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTDomisalPla" runat="server" /> <tt:TTtext ID="TXTDomisalPla" runat="server" /></div>
<div><asp:Label ID="LCBOEmpBld" runat="server" /> <asp:DropDownList ID="CBOEmpBld" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="A+">A positive</asp:ListItem><asp:ListItem Value="B+">B positive</asp:ListItem><asp:ListItem Value="O+">O positive</asp:ListItem><asp:ListItem Value="AB+">AB positive</asp:ListItem><asp:ListItem Value="A-">A negative</asp:ListItem><asp:ListItem Value="B-">B negative</asp:ListItem><asp:ListItem Value="O-">O negative</asp:ListItem><asp:ListItem Value="AB-">AB negative</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LCBOWheMarr" runat="server" /> <asp:DropDownList ID="CBOWheMarr" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTTDDTMarr_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDTMarr" runat="server" /> <asp:Label ID="VTTDDTMarr_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTCourDesc" runat="server" /> <tt:TTtext ID="TXTCourDesc" runat="server" /></div>
<div><asp:Label ID="LCBORelaBank" runat="server" /> <asp:DropDownList ID="CBORelaBank" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LCBOBnkSplCat" runat="server" /> <asp:DropDownList ID="CBOBnkSplCat" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="NO">None</asp:ListItem><asp:ListItem Value="EXS">Ex-serviceman</asp:ListItem><asp:ListItem Value="PWD">Person with disability</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTFamDesig" runat="server" /> <tt:TTtext ID="TXTFamDesig" runat="server" /></div>
<div><asp:Label ID="LTXTFamComNam" runat="server" /> <tt:TTtext ID="TXTFamComNam" runat="server" /></div>
<div><asp:Label ID="LTXTFamAnnuInc" runat="server" /> <tt:TTtext ID="TXTFamAnnuInc" runat="server" /></div>
<div><asp:Label ID="LTTDFamDOJOrg_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDFamDOJOrg" runat="server" /> <asp:Label ID="VTTDFamDOJOrg_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOFamWheTrans" runat="server" /> <asp:DropDownList ID="CBOFamWheTrans" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTFamComAdd" runat="server" /> <tt:TTtext ID="TXTFamComAdd" runat="server" /></div>
<div><asp:Label ID="LTTDDTPromtion_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDDTPromtion" runat="server" /> <asp:Label ID="VTTDDTPromtion_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOFamIsEmp" runat="server" /> <asp:DropDownList ID="CBOFamIsEmp" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTFamOccu" runat="server" /> <tt:TTtext ID="TXTFamOccu" runat="server" /></div>
<div><asp:Label ID="LTXTBnkRelNme" runat="server" /> <tt:TTtext ID="TXTBnkRelNme" runat="server" /></div>
<div><asp:Label ID="LCBOBnkGen" runat="server" /> <asp:DropDownList ID="CBOBnkGen" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="M">Male</asp:ListItem><asp:ListItem Value="F">Female</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTPlace" runat="server" /> <tt:TTtext ID="TXTPlace" runat="server" /></div>
<div><asp:Label ID="LTTDFrmDT_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDFrmDT" runat="server" /> <asp:Label ID="VTTDFrmDT_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDToDT_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDToDT" runat="server" /> <asp:Label ID="VTTDToDT_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTClsObt" runat="server" /> <tt:TTtext ID="TXTClsObt" runat="server" /></div>
<div><asp:Label ID="LCBOIsTech" runat="server" /> <asp:DropDownList ID="CBOIsTech" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LCBOIsProf" runat="server" /> <asp:DropDownList ID="CBOIsProf" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></div>
<div><asp:Label ID="LTXTEmpName" runat="server" /> <tt:TTtext ID="TXTEmpName" runat="server" /> <asp:Label ID="VTXTEmpName" runat="server" /></div>
<div><asp:Label ID="LTXTBranchID" runat="server" /> <tt:TTtext ID="TXTBranchID" runat="server" /> <input type="button" id="TTFTXTBranchID" runat="server" value="Find" /> <asp:TextBox ID="DTXTBranchID" runat="server" /> <asp:Label ID="VTXTBranchID" runat="server" /></div>
<div><asp:Label ID="LCBOEmpSex" runat="server" /> <asp:DropDownList ID="CBOEmpSex" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="M">Male</asp:ListItem><asp:ListItem Value="F">Female</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpSex" runat="server" /></div>
<div><asp:Label ID="LCBOEmpRelign" runat="server" /> <asp:DropDownList ID="CBOEmpRelign" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="HIN">Hindu</asp:ListItem><asp:ListItem Value="MUS">Muslim</asp:ListItem><asp:ListItem Value="CHR">Christian</asp:ListItem><asp:ListItem Value="OTH">Other</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpRelign" runat="server" /></div>
<div><asp:Label ID="LCBOEmpCast" runat="server" /> <asp:DropDownList ID="CBOEmpCast" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="GEN">General</asp:ListItem><asp:ListItem Value="OBC">Other backward class</asp:ListItem><asp:ListItem Value="SC">Scheduled caste</asp:ListItem><asp:ListItem Value="ST">Scheduled tribe</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpCast" runat="server" /></div>
<div><asp:Label ID="LCBOLangRd" runat="server" /> <asp:DropDownList ID="CBOLangRd" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOLangRd" runat="server" /></div>
<div><asp:Label ID="LCBOEmpDesig" runat="server" /> <asp:DropDownList ID="CBOEmpDesig" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="CLK">Clerk</asp:ListItem><asp:ListItem Value="OFF">Officer</asp:ListItem><asp:ListItem Value="MGR">Manager</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOEmpDesig" runat="server" /></div>
<div><asp:Label ID="LCBONation" runat="server" /> <asp:DropDownList ID="CBONation" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="IN">Indian</asp:ListItem><asp:ListItem Value="OT">Other</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBONation" runat="server" /></div>
<div><asp:Label ID="LADDEmpResadd" runat="server" /> <input type="button" id="ADDEmpResadd" runat="server" value="Address" /> <asp:Label ID="VADDEmpResadd" runat="server" /></div>
<div><asp:Label ID="LCBOLangWt" runat="server" /> <asp:DropDownList ID="CBOLangWt" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOLangWt" runat="server" /></div>
<div><asp:Label ID="LCBOFamRelation" runat="server" /> <asp:DropDownList ID="CBOFamRelation" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="FA">Father</asp:ListItem><asp:ListItem Value="MO">Mother</asp:ListItem><asp:ListItem Value="SP">Spouse</asp:ListItem><asp:ListItem Value="SO">Son</asp:ListItem><asp:ListItem Value="DA">Daughter</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOFamRelation" runat="server" /></div>
<div><asp:Label ID="LTTDFamDOB_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDFamDOB" runat="server" /> <asp:Label ID="VTTDFamDOB_TEXT" runat="server" /></div>
<div><asp:Label ID="LCBOFamSex" runat="server" /> <asp:DropDownList ID="CBOFamSex" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="M">Male</asp:ListItem><asp:ListItem Value="F">Female</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOFamSex" runat="server" /></div>
<div><asp:Label ID="LCBOFamSpouse" runat="server" /> <asp:DropDownList ID="CBOFamSpouse" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="S">Spouse</asp:ListItem><asp:ListItem Value="D">Dependent</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOFamSpouse" runat="server" /></div>
<div><asp:Label ID="LCBOLang" runat="server" /> <asp:DropDownList ID="CBOLang" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="EN">English</asp:ListItem><asp:ListItem Value="HI">Hindi</asp:ListItem><asp:ListItem Value="ML">Malayalam</asp:ListItem><asp:ListItem Value="TA">Tamil</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOLang" runat="server" /></div>
<div><asp:Label ID="LCBOLangsp" runat="server" /> <asp:DropDownList ID="CBOLangsp" runat="server"><asp:ListItem Value="" Text="&lt;Select&gt;" /><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOLangsp" runat="server" /></div>
<div><asp:Label ID="LTTDEmpDOB_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEmpDOB" runat="server" /> <asp:Label ID="VTTDEmpDOB_TEXT" runat="server" /></div>
<div><asp:Label ID="LTTDEmpDOJ_TEXT" runat="server" /> <ttd:TTDateWeb ID="TTDEmpDOJ" runat="server" /> <asp:Label ID="VTTDEmpDOJ_TEXT" runat="server" /></div>
<div><asp:Label ID="LTXTCourse" runat="server" /> <tt:TTtext ID="TXTCourse" runat="server" /> <input type="button" id="TTFTXTCourse" runat="server" value="Find" /> <asp:Label ID="VTXTCourse" runat="server" /></div>
<div><asp:Label ID="LTXTUnversty" runat="server" /> <tt:TTtext ID="TXTUnversty" runat="server" /> <asp:Label ID="VTXTUnversty" runat="server" /></div>
<div><asp:Label ID="LTXTYrPass" runat="server" /> <tt:TTtext ID="TXTYrPass" runat="server" /> <asp:Label ID="VTXTYrPass" runat="server" /></div>
<div><asp:Label ID="LTXTFamNam" runat="server" /> <tt:TTtext ID="TXTFamNam" runat="server" /> <asp:Label ID="VTXTFamNam" runat="server" /></div>
<div><asp:Label ID="LTXTNameCaste" runat="server" /> <tt:TTtext ID="TXTNameCaste" runat="server" /></div>
<div><asp:Label ID="LTTDRepDT" runat="server" /> <ttd:TTDateWeb ID="TTDRepDT" runat="server" /></div>
<div><asp:Label ID="LTXTPFNo" runat="server" /> <tt:TTtext ID="TXTPFNo" runat="server" /></div>
<div><asp:Label ID="LTXTPANNo" runat="server" /> <tt:TTtext ID="TXTPANNo" runat="server" /></div>
<div><asp:Label ID="LTXTSBNO" runat="server" /> <tt:TTtext ID="TXTSBNO" runat="server" /></div>
<div><wel:Grid ID="GRDGrdFamily" runat="server" ColumnControls="TXTFamNam,CBOFamRelation,TTDFamDOB,CBOFamSex,CBOFamSpouse,CBOFamIsEmp,TXTFamOccu,TXTFamDesig,TXTFamComNam,TXTFamComAdd,TXTFamAnnuInc,TTDFamDOJOrg,CBOFamWheTrans" /> <input type="button" id="btnAddToGRDGrdFamily" runat="server" value="Add to grid" /> <asp:Label ID="VGRDGrdFamily" runat="server" /></div>
<div><wel:Grid ID="GRDGrdLang" runat="server" ColumnControls="CBOLang,CBOLangsp,CBOLangRd,CBOLangWt" /> <input type="button" id="btnAddToGRDGrdLang" runat="server" value="Add to grid" /> <asp:Label ID="VGRDGrdLang" runat="server" /></div>
<div><wel:Grid ID="GRDGrdQulification" runat="server" ColumnControls="TXTCourse,TXTCourDesc,TXTPlace,TXTUnversty,TTDFrmDT,TTDToDT,TXTYrPass,TXTClsObt,CBOIsTech,CBOIsProf" /> <input type="button" id="btnAddToGRDGrdQulification" runat="server" value="Add to grid" /> <asp:Label ID="VGRDGrdQulification" runat="server" /></div>
<div><asp:Label ID="LTXTGN_PersonalDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_Qualification" runat="server" /></div>
<div><asp:Label ID="LTXTGN_FamilyDetails" runat="server" /></div>
<div><asp:Label ID="LTXTGN_LanguagesKnown" runat="server" /></div>
<div><asp:Label ID="Label1" runat="server" /></div>
</div>
<table>
<tr><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr>
<tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr>
</table>
<div><asp:Label ID="msgvalue" runat="server" /> <asp:Label ID="sbProcess" runat="server" /></div>
<input type="hidden" id="HDNADDHDN" runat="server" />
<input type="hidden" id="HDNADDREADHDN" runat="server" />
<input type="hidden" id="HDNAutonum" runat="server" />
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
