Option Strict On
Option Explicit On

#Region "Imports"
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.HttpContext
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDateWeb
Imports TTDataAccess
Imports System.Data.SqlClient
Imports TTTextSearch
Imports WELNONOFRW
Imports System.Math
Imports OM_CustInfo.CustomerAccount
Imports DAL_CustInfo.DAL_CustInfo
#End Region


Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

#Region "GF_Declarations"
    '''<summary>
    '''VLBDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDOB As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDtOfLandingIndia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDtOfLandingIndia As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDtOfLeaving control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDtOfLeaving As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBEducation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEducation As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBEmpId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEmpId As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBEmployedIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEmployedIn As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBEmployersName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEmployersName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBGender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBGender As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBGrade control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBGrade As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBGradeLevel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBGradeLevel As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBHeadofthefamily control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBHeadofthefamily As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBIdNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBIdNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBIdShrtDescr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBIdShrtDescr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBIncTaxReq control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBIncTaxReq As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBInitial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInitial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBInitial_CUS_tDependentDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInitial_CUS_tDependentDetl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBIntroBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBIntroBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBIntroducerID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBIntroducerID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBMaritalStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMaritalStatus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBMemFatHusLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMemFatHusLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMemLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBOccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBOccupation As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPanNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPlaceOfLanding control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPlaceOfLanding As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBProffession control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBProffession As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBRepatriateCountry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBRepatriateCountry As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSurType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBTitle As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBTitleShrtDescr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBTitleShrtDescr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBWhetherRepatriate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBWhetherRepatriate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBWhetherStaff control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBWhetherStaff As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBYrsinService control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBYrsinService As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTBrId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTBrId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBAcctCyID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBAcctCyID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBConstituent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBConstituent As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBDepndDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDepndDOB As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBDepndLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDepndLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBDepndReln control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDepndReln As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBDtOfLandingIndia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDtOfLandingIndia As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBDtOfLeaving control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDtOfLeaving As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBEmpId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBEmpId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBIdNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBIdNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBIdShrtDescr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBIdShrtDescr As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBIncTaxReq control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBIncTaxReq As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBIntroducerID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBIntroducerID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBMaritalStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBMaritalStatus As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBMemFatHusLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBMemFatHusLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBOccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBOccupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBPanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBPanNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBSurType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPGCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_MemberDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_MemberDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_PersonalDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_PersonalDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_IntroducerDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_IntroducerDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_ProofOfIdentity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_ProofOfIdentity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_ITParticulars control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_ITParticulars As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_EmploymentDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_EmploymentDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_SpecialInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_SpecialInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_DependentDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_DependentDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_Images control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_Images As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnHidden control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''divDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divKeyF control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
#End Region

#Region "Initialize Components"
    ''' <summary>
    ''' Runs in the page's Init stage, before Load, and is the only handler shown in this class. Any
    ''' exception thrown while the page is being set up is caught here and turned into a redirect to
    ''' the shared error page, so the user never sees an unhandled exception page from this step. If
    ''' setup succeeds, this method does nothing more and the page carries on through its normal
    ''' life cycle.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' The Catch below takes every Exception type, not only data or format errors. A failure of
        ' any kind in InitializeComponent ends this request with the error page, and the rest of
        ' this page's life cycle does not run.
        Try
            InitializeComponent()
        Catch ex As Exception
            ' Logging comes first because both later steps may stop this handler early.
            ' Response.Redirect ends the response by raising ThreadAbortException, so nothing
            ' placed after it runs. If writing to the session fails, the exception would still
            ' already be published. If Publish itself throws, the message is never stored and the
            ' redirect never happens. That new exception leaves this handler, because a Catch
            ' block is not covered by its own Try.
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Inside a Catch block, Visual Basic fills the Err object from the caught exception,
            ' so Err().Number and Err().Description describe the same failure as ex. The message
            ' goes into Session and not into the query string or a page field, because the
            ' redirect starts a new request and only server-side session state carries over to it.
            ' The key "TTErrMsg" is the only link between this page and whatever page shows the
            ' message, so renaming it here means renaming it at every place that reads it. Each
            ' new failure in the same session overwrites the previous message instead of adding to
            ' it. strlang is passed to GetErrMsg as it stands; its value is not set anywhere in
            ' this method.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            ' The leading "/" makes the path relative to the site root, not to the application
            ' root as a "~" path would be, so the target stays the same whatever folder this page
            ' lives in. This call uses the one-argument form of Redirect, which ends the response
            ' at once. It must therefore stay the last statement in the handler, after the message
            ' has been stored.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


End Class
