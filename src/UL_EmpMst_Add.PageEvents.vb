Option Strict On
Option Explicit On

#Region "Imports..."
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW
#End Region

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''TXTClsObt control.
    '''</summary>
    Protected WithEvents TXTClsObt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTCourDesc control.
    '''</summary>
    Protected WithEvents TXTCourDesc As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTCourse control.
    '''</summary>
    Protected WithEvents TXTCourse As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTDomisalPla control.
    '''</summary>
    Protected WithEvents TXTDomisalPla As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTEmpName control.
    '''</summary>
    Protected WithEvents TXTEmpName As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTEmpNo control.
    '''</summary>
    Protected WithEvents TXTEmpNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFamAnnuInc control.
    '''</summary>
    Protected WithEvents TXTFamAnnuInc As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFamComAdd control.
    '''</summary>
    Protected WithEvents TXTFamComAdd As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFamComNam control.
    '''</summary>
    Protected WithEvents TXTFamComNam As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFamDesig control.
    '''</summary>
    Protected WithEvents TXTFamDesig As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFamNam control.
    '''</summary>
    Protected WithEvents TXTFamNam As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFamOccu control.
    '''</summary>
    Protected WithEvents TXTFamOccu As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPlace control.
    '''</summary>
    Protected WithEvents TXTPlace As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTUnversty control.
    '''</summary>
    Protected WithEvents TXTUnversty As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTYrPass control.
    '''</summary>
    Protected WithEvents TXTYrPass As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VADDEmpResadd control.
    '''</summary>
    Protected WithEvents VADDEmpResadd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOEmpCast control.
    '''</summary>
    Protected WithEvents VCBOEmpCast As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOEmpDesig control.
    '''</summary>
    Protected WithEvents VCBOEmpDesig As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOEmpRelign control.
    '''</summary>
    Protected WithEvents VCBOEmpRelign As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOEmpSex control.
    '''</summary>
    Protected WithEvents VCBOEmpSex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOEmpType control.
    '''</summary>
    Protected WithEvents VCBOEmpType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOFamRelation control.
    '''</summary>
    Protected WithEvents VCBOFamRelation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOFamSex control.
    '''</summary>
    Protected WithEvents VCBOFamSex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOFamSpouse control.
    '''</summary>
    Protected WithEvents VCBOFamSpouse As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOLang control.
    '''</summary>
    Protected WithEvents VCBOLang As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOLangRd control.
    '''</summary>
    Protected WithEvents VCBOLangRd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOLangsp control.
    '''</summary>
    Protected WithEvents VCBOLangsp As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOLangWt control.
    '''</summary>
    Protected WithEvents VCBOLangWt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBONation control.
    '''</summary>
    Protected WithEvents VCBONation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VGRDGrdFamily control.
    '''</summary>
    Protected WithEvents VGRDGrdFamily As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VGRDGrdLang control.
    '''</summary>
    Protected WithEvents VGRDGrdLang As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VGRDGrdQulification control.
    '''</summary>
    Protected WithEvents VGRDGrdQulification As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDTMarr_TEXT control.
    '''</summary>
    Protected WithEvents VTTDDTMarr_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDTPromtion_TEXT control.
    '''</summary>
    Protected WithEvents VTTDDTPromtion_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDEmpDOB_TEXT control.
    '''</summary>
    Protected WithEvents VTTDEmpDOB_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDEmpDOJ_TEXT control.
    '''</summary>
    Protected WithEvents VTTDEmpDOJ_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDFamDOB_TEXT control.
    '''</summary>
    Protected WithEvents VTTDFamDOB_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDFamDOJOrg_TEXT control.
    '''</summary>
    Protected WithEvents VTTDFamDOJOrg_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDFrmDT_TEXT control.
    '''</summary>
    Protected WithEvents VTTDFrmDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDToDT_TEXT control.
    '''</summary>
    Protected WithEvents VTTDToDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTBranchID control.
    '''</summary>
    Protected WithEvents VTXTBranchID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTCourse control.
    '''</summary>
    Protected WithEvents VTXTCourse As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTEmpName control.
    '''</summary>
    Protected WithEvents VTXTEmpName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTFamNam control.
    '''</summary>
    Protected WithEvents VTXTFamNam As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTUnversty control.
    '''</summary>
    Protected WithEvents VTXTUnversty As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTYrPass control.
    '''</summary>
    Protected WithEvents VTXTYrPass As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPGCaption control.
    '''</summary>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_PersonalDetails control.
    '''</summary>
    Protected WithEvents LTXTGN_PersonalDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_Qualification control.
    '''</summary>
    Protected WithEvents LTXTGN_Qualification As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_FamilyDetails control.
    '''</summary>
    Protected WithEvents LTXTGN_FamilyDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_LanguagesKnown control.
    '''</summary>
    Protected WithEvents LTXTGN_LanguagesKnown As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnHidden control.
    '''</summary>
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''divDet control.
    '''</summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divKeyF control.
    '''</summary>
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Label1 control.
    '''</summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTNameCaste control.
    '''</summary>
    Protected WithEvents TXTNameCaste As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTNameCaste control.
    '''</summary>
    Protected WithEvents LTXTNameCaste As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDRepDT control.
    '''</summary>
    Protected WithEvents LTTDRepDT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDRepDT control.
    '''</summary>
    Protected WithEvents TTDRepDT As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TXTPFNo control.
    '''</summary>
    Protected WithEvents TXTPFNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPANNo control.
    '''</summary>
    Protected WithEvents TXTPANNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTPFNo control.
    '''</summary>
    Protected WithEvents LTXTPFNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPANNo control.
    '''</summary>
    Protected WithEvents LTXTPANNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTEmpNo control.
    '''</summary>
    Protected WithEvents VTXTEmpNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTSBNO control.
    '''</summary>
    Protected WithEvents TXTSBNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTSBNO control.
    '''</summary>
    Protected WithEvents LTXTSBNO As Global.System.Web.UI.WebControls.Label

#Region "Page Events..."

	''' <summary>
	''' Runs on the page's Init event, which comes before view state is restored and before Load, so
	''' anything InitializeComponent sets up is in place for the later stages. The Handles clause
	''' wires this handler directly, so it does not depend on the page's AutoEventWireup setting.
	''' </summary>
	Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
		' Only the designer setup call is guarded here. If it throws, the page does not go on to
		' render half-initialised controls; the user is sent to the shared error page instead.
		Try
			'CODEGEN: This method call is required by the Web Form Designer
			'Do not modify it using the code editor.
			InitializeComponent()
		Catch ex As Exception
			' Log the exception before anything else in the handler, so it is recorded even if
			' building the user message or the redirect then fails.
			FRW.TTErrorHandler.ExceptionManager.Publish(ex)
			' Inside a Visual Basic Catch block the Err object is filled from the caught
			' exception, so Err.Number and Err.Description describe ex here. The message is stored
			' in Session, not passed directly, because the redirect starts a new request and page
			' fields do not survive it. It must be stored before the redirect, since nothing after
			' that call runs. The key "TTErrMsg" has to match the key the error page reads.
			Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			' The one-argument Response.Redirect ends the response by throwing
			' ThreadAbortException, so no code after this line runs. That exception is raised
			' inside the Catch block, so this handler does not catch it again. The leading slash
			' makes the path relative to the site root rather than the application. If the
			' application is hosted under a virtual directory, this still points at /Includes on
			' the root site.
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try
	End Sub

#End Region

End Class
