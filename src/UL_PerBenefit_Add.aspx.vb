' Declares the server-side side of an ASP.NET Web Forms page: the controls it reaches from code
' and the helper objects each request uses. The controls are Protected WithEvents fields. The page
' class that ASP.NET builds from the markup inherits this class and fills each field from the
' control whose ID matches its name. The remaining Dim fields get their objects from initializers,
' which run in declaration order whenever a page instance is constructed. ASP.NET constructs a
' fresh instance for every request, so none of this state carries over between postbacks.
Imports System.Xml
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTErrorHandler

Imports WELNONOFRW.FRW.TTDBCommon
Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo
Imports System.Web.Services
Imports WELNONO.DAL_CustInfo
Imports WELNONO.SAM
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDateWeb.TTControl
Imports TTDateWeb.TTEnum


Partial Public Class UL_PerBenefit_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field here is set only when the markup holds a control with exactly the same ID. If
    ''' either name is changed without the other, the field stays Nothing and code that uses it
    ''' fails at run time. WithEvents lets other parts of this partial class attach handlers with
    ''' Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These hidden inputs go back and forth with every postback, so they are how client script and
    ''' server code share values across requests.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As Label
    Protected WithEvents tdMenuPath As HtmlTableCell
    Protected WithEvents tdBankName As HtmlTableCell
    Protected WithEvents tdPrdDesc As HtmlTableCell
    Protected WithEvents tdBusDt As HtmlTableCell
    Protected WithEvents sbModifiedBy As HtmlTableCell
    Protected WithEvents sbModifiedDate As HtmlTableCell
    Protected WithEvents sbRecStatus As HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As HtmlTableCell
    Protected WithEvents sbUsrPnl As HtmlTableCell
    Protected WithEvents sbDatePnl As HtmlTableCell
    Protected WithEvents sbOprTag As HtmlTableCell
    Protected WithEvents sbProcess As Label
    Protected WithEvents HdnStrTag As HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As HtmlInputHidden
    Protected WithEvents HDN_URL As HtmlInputHidden
    Protected WithEvents HDNDisableAll As HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As HtmlInputHidden
    ''' <summary>
    ''' These two buttons are declared next to the two grids below. Any handlers for them are
    ''' written with Handles clauses in other parts of this partial class.
    ''' </summary>
    Protected WithEvents btnAddToGRDNotableContriGrd As HtmlInputButton
    Protected WithEvents btnAddToGRDTrainingGrd As HtmlInputButton
    Protected WithEvents CBOCertiObtain As DropDownList
    Protected WithEvents CBOCourseTyp As DropDownList
    Protected WithEvents CBOEmpType As DropDownList
    Protected WithEvents CBOPaidBy As DropDownList
    Protected WithEvents DTXTBranchID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTEmpNo As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The grids use the WELNONO.Grid type rather than a standard ASP.NET grid control, so the
    ''' markup has to register and declare them with that same type.
    ''' </summary>
    Protected WithEvents GRDNotableContriGrd As WELNONO.Grid
    Protected WithEvents GRDTrainingGrd As WELNONO.Grid
    Protected WithEvents LCBOCertiObtain As Label
    Protected WithEvents LCBOCourseTyp As Label
    Protected WithEvents LCBOEmpType As Label
    Protected WithEvents LCBOPaidBy As Label
    Protected WithEvents LTTCFeePaid As Label
    Protected WithEvents LTTDContriDt_TEXT As Label
    Protected WithEvents LTTDCourEndDt_TEXT As Label
    Protected WithEvents LTTDCourStDt_TEXT As Label
    Protected WithEvents LTTDPaidDt_TEXT As Label
    Protected WithEvents LTXTBranchID As Label
    Protected WithEvents LTXTContribution As Label
    Protected WithEvents LTXTContriIncentives As Label
    Protected WithEvents LTXTEmpNo As Label
    Protected WithEvents LTXTPerBenefitId As Label
    Protected WithEvents LTXTPlace As Label
    ''' <summary>
    ''' TTtext and TTDateWeb are custom input controls. Their declared types must match the types
    ''' the markup gives the same IDs, or the page fails when its markup class is compiled.
    ''' </summary>
    Protected WithEvents TTCFeePaid As TTtext.FRW.TTtext
    Protected WithEvents TTDContriDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDCourEndDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDCourStDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDPaidDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTFTXTBranchID As HtmlInputButton
    Protected WithEvents TTFTXTEmpNo As HtmlInputButton
    Protected WithEvents TTFTXTPerBenefitId As HtmlInputButton
    Protected WithEvents TXTContribution As TTtext.FRW.TTtext
    Protected WithEvents TXTContriIncentives As TTtext.FRW.TTtext
    Protected WithEvents TXTEmpNo As TTtext.FRW.TTtext
    Protected WithEvents TXTPerBenefitId As TTtext.FRW.TTtext
    Protected WithEvents TXTPlace As TTtext.FRW.TTtext
    Protected WithEvents VCBOEmpType As Label
    Protected WithEvents VGRDNotableContriGrd As Label
    Protected WithEvents VGRDTrainingGrd As Label
    Protected WithEvents VTTDContriDt_TEXT As Label
    Protected WithEvents VTTDCourEndDt_TEXT As Label
    Protected WithEvents VTTDCourStDt_TEXT As Label
    Protected WithEvents VTTDPaidDt_TEXT As Label
    Protected WithEvents VTXTBranchID As Label
    Protected WithEvents VTXTEmpNo As Label
    Protected WithEvents LTXTPGCaption As Label

    Protected WithEvents LTXTGN_NotableContribution As Label

    Protected WithEvents LTXTGN_TrainingCourse As Label

    Protected WithEvents btnHidden As HtmlInputButton
    Protected WithEvents divDet As HtmlGenericControl
    Protected WithEvents divKeyF As HtmlGenericControl
    Protected WithEvents CBOInstiName As DropDownList
    Protected WithEvents LCBOInstiName As Label
    Protected WithEvents LTTCOldBasic As Label
    Protected WithEvents LTTCNewBasic As Label
    ''' <summary>
    ''' TTFTTCNewBasic is declared next to TTCNewBasic, the same way TTFTXTEmpNo sits next to
    ''' TXTEmpNo above.
    ''' </summary>
    Protected WithEvents TTCNewBasic As TTtext.FRW.TTtext
    Protected WithEvents TTFTTCNewBasic As HtmlInputButton
    Protected WithEvents TTCOldBasic As TTtext.FRW.TTtext
    Protected WithEvents TTDEffDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDEffDt_TEXT As Label
    Protected WithEvents LTTDEffDt_TEXT As Label
    Protected WithEvents TTDSanctionDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDSanctionDt_TEXT As Label
    Protected WithEvents LTTDSanctionDt_TEXT As Label

    Private designerPlaceholderDeclaration As System.Object

    ''Common variables used in all pages
    Dim objUIFunctions As clsUIFunctions = New clsUIFunctions
    ''' <summary>
    ''' This initializer calls a method on objUIFunctions, so it relies on objUIFunctions being
    ''' declared, and therefore initialized, on the line before it. If the two lines swapped places,
    ''' the call would hit a null reference while the page is being constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' Each new page instance starts with an empty DataSet, so nothing stored in it survives to the
    ''' next request unless it is saved somewhere else.
    ''' </summary>
    Dim dsXML As DataSet = New DataSet
    ''' <summary>
    ''' The starting value is an empty ERRMSG XML element rather than an empty string, so it can
    ''' already be read as well-formed XML before any message is added to it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' This flag starts as False on every request, whatever value a previous request left it with.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String
    Dim objAudTrl As WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial = New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As SAM.ClsSecurity = New SAM.ClsSecurity
    Dim ObjWELNONO As DAL_WELNONO.clsWELNONO = New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As clsXMLMessage = New clsXMLMessage
    Dim ObjOmMgr As OM_MainPage = New OM_MainPage
    Dim StrScrType As String
    Dim objOMan As OM_PerBenefit = New OM_PerBenefit
    Dim ActionTag As String
    ''' <summary>
    ''' Like the other helper objects above, this one is created once for each page instance and
    ''' shared by every method that runs during that request.
    ''' </summary>
    Dim objErr As WELNONOFRW.FRW.TTErrorHandler.ErrorHandler = New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As WELNONOFRW.FRW.TTDeveloper.StrManip = New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' StrAddPageName is the file name of this page itself, and StrOpenPageName names a different
    ''' page. Keeping the names in fields means a renamed .aspx file needs only these strings
    ''' changed, at least within this class.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_PerBenefit_View.aspx"
    Dim StrAddPageName As String = "UL_PerBenefit_Add.aspx"

    ''' <summary>
    ''' The constructor body is empty, but VB places the field initializers above into the
    ''' constructor, so all those helper objects are built before any page event runs.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
