' Declares the controls of a benefit entry web form and the helper objects its page logic uses.
' Inputs and labels share name stems: TXTEmpNo, for example, has the caption label LTXTEmpNo and
' the message label VTXTEmpNo, so the three can be matched by name. ASP.NET builds a new page
' instance for each request, which creates all these fields again each time. Some field
' initializers depend on earlier fields, so the declaration order must be kept.
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Diagnostics
Imports System.Web.HttpContext
Imports TTConstants.LookUp

Partial Public Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Protected WithEvents lets ASP.NET assign the control whose markup ID matches the field name
    ''' and lets Handles clauses attach to it. If a field is renamed without changing the markup ID,
    ''' the field stays Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Caption labels for date inputs. The part after the leading L is the input's ID, so
    ''' LTTDLFCSancDt_TEXT captions TTDLFCSancDt. Only four of the date inputs have such a caption.
    ''' </summary>
    Protected WithEvents LTTDLFCSancDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDLFCSurrDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDLFCToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDNextIncDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBenefitID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBranchID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEduRemarks As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLFCFrmPlc As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLFCSurrDay As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLFCToPlc As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLFCTotMem As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRemarks As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Amount inputs use the same TTtext control type as the free-text inputs further down.
    ''' </summary>
    Protected WithEvents TTCBasic As TTtext.FRW.TTtext
    Protected WithEvents TTCEduSancAmt As TTtext.FRW.TTtext
    Protected WithEvents TTCIncreAmt As TTtext.FRW.TTtext
    Protected WithEvents TTCLFCAdv As TTtext.FRW.TTtext
    Protected WithEvents TTCLTAAmt As TTtext.FRW.TTtext
    ''' <summary>
    ''' Date inputs. Each of these thirteen controls has a matching V..._TEXT message label declared
    ''' below.
    ''' </summary>
    Protected WithEvents TTDEduDtPaid As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDEduSancDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDIncreDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCBlkEndDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCBlkStDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCCarryDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCFrmDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCLevFrmDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCLevToDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCSancDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCSurrDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLFCToDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDNextIncDt As TTDateWeb.TTControl.TTDateWeb
    ''' <summary>
    ''' HTML buttons whose IDs are TTF followed by the ID of a key text box: benefit, branch and
    ''' employee number.
    ''' </summary>
    Protected WithEvents TTFTXTBenefitID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBranchID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTEmpNo As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTBenefitID As TTtext.FRW.TTtext
    Protected WithEvents TXTBranchID As TTtext.FRW.TTtext
    Protected WithEvents TXTEduRemarks As TTtext.FRW.TTtext
    Protected WithEvents TXTEmpNo As TTtext.FRW.TTtext
    Protected WithEvents TXTLFCFrmPlc As TTtext.FRW.TTtext
    Protected WithEvents TXTLFCSurrDay As TTtext.FRW.TTtext
    Protected WithEvents TXTLFCToPlc As TTtext.FRW.TTtext
    Protected WithEvents TXTLFCTotMem As TTtext.FRW.TTtext
    Protected WithEvents TXTRemarks As TTtext.FRW.TTtext
    ''' <summary>
    ''' Message labels. VGRDGrdIncrement follows the grid naming stem. VTXTBranchID, VTXTEmpNo and
    ''' VTXTBenefitID, declared further down, pair with the three key text boxes.
    ''' </summary>
    Protected WithEvents VGRDGrdIncrement As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDEduDtPaid_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDEduSancDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDIncreDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCBlkEndDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCBlkStDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCCarryDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCFrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCLevFrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCLevToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCSancDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCSurrDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDNextIncDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBranchID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_IncrementDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_EducationBenefit As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LFC As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Server-side div containers, so code can change their visibility or contents.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents LTXTBalance As System.Web.UI.WebControls.Label
    Protected WithEvents TXTBalance As TTtext.FRW.TTtext
    Protected WithEvents VTXTBenefitID As System.Web.UI.WebControls.Label


    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object


#End Region

    ''' <summary>
    ''' Must stay above StrSeperator. VB runs field initializers in declaration order, and
    ''' StrSeperator calls this object during its own initialization. Moving this line below it
    ''' would throw a NullReferenceException when the page is constructed.
    ''' </summary>
    Private objUIFunctions As New clsUIFunctions()
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' Error text is kept as XML under an ERRMSG root. The initial value is that root with no
    ''' content, not an empty string.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Reset to False on every request because the page object is rebuilt. A value set in one
    ''' request is not seen in the next unless it is stored elsewhere.
    ''' </summary>
    Private blnAllowOverride As Boolean = False

    ''' <summary>
    ''' Dim at class level declares Private fields. These strings start as Nothing, not as empty
    ''' strings.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String

    ''' <summary>
    ''' dsFlds is declared without New, so it stays Nothing until assigned, unlike dsXML above.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage

    ''' <summary>
    ''' An array of Collection declared without bounds, so it is Nothing until it is assigned or
    ''' ReDim'd.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_MonBenefit
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    '///Error Handling
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    ''' <summary>
    ''' IsChildPage and blnHasChildPage both start False, and ActionTag starts as Nothing.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' These must match the .aspx file names, or any navigation built from these strings points to
    ''' a missing page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_MonBenefit_View.aspx"
    Dim StrAddPageName As String = "UL_MonBenefit_Add.aspx"
End Class
