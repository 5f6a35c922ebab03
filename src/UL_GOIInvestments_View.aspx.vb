' Declares the fields behind a web form page: helper and data-access objects built once for each
' page instance, a few state values, two page file names, and the WithEvents references that
' ASP.NET binds to the form's server controls. The helper fields are created by their initializers
' in declaration order, after the base constructor runs. The control fields start as Nothing and
' are filled from controls in the markup that carry the same IDs. The class is Partial, so any
' other part of it shares these fields.
#Region "Namespace Importing"
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web
Imports System.xml
Imports System.Web.SessionState
Imports System.Web.UI.Page
Imports System.Web.HttpRequest
Imports System.Web.HttpResponse
Imports System.Web.HttpServerUtility
Imports System.Security.Principal
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System.Object
Imports System.Array
Imports WELNONO.Utility
Imports WELNONO.DAL_WELNONO
Imports System.Net.Mail
Imports WELNONO.DAL_CommonUtilities
Imports WELNONO.Log
Imports System.Web.Configuration.WebConfigurationManager
#End Region
Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

#Region "Global Variable Declaration"

    Dim objUIFunctions As New clsUIFunctions

    ''' <summary>
    ''' Computed once per page instance by the helper's FnGetDelimiter, with "GetIt" as its
    ''' argument, and fixed for the rest of that instance's life.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    ''' <summary>
    ''' Starts as an empty DataSet with no tables, so any code that reads it must first check that a
    ''' table exists.
    ''' </summary>
    Dim dsXML As New DataSet()
    ''' <summary>
    ''' Begins as an ERRMSG XML element with no content, so its initial value is well-formed XML
    ''' even before any message is added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False for every new page instance, and a page instance is built for each
    ''' request, so the flag does not carry over between requests.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False

    ''' <summary>
    ''' The audit, security, data-access, XML-message, page-manager, error-handler, string-helper
    ''' and investments objects are each constructed for every page instance, and so for every
    ''' request.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage

    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler

    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_CustInfo.OM_GOIInvestments

    ''' <summary>
    ''' The two page names are plain file names without a path, so they resolve against the
    ''' directory of the current request; StrOpenPageName is this page's own file name.
    ''' </summary>
    Private blnHasChildPage As Boolean = False
    Private StrOpenPageName As String = "UL_GOIInvestments_View.aspx"
    Private StrAddPageName As String = "UL_GOIInvestments_Add.aspx"

#End Region


#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Protected WithEvents fields allow the markup page, which derives from this class, to assign
    ''' the control declared with the matching ID, and allow handlers to attach with Handles
    ''' clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml web controls render an XML document, optionally through an XSLT transform, where they
    ''' sit on the page.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs send their Value back with every form post, so client script and server code
    ''' can exchange state through them between postbacks.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The LTXT labels and the TXT inputs come in 18 pairs that share each name after the prefix,
    ''' for example LTXTFaceValue and TXTFaceValue.
    ''' </summary>
    Protected WithEvents LTXTAccruedINT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctIntbal As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAmountInvestment As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBookValue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCostPrice As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCredAMT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateIssue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateMaturity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDatePurchase As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFaceValue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInterestmod As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInvestcat As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTJournalvoc As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNameSecurity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNoUnits As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPremiumAMT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPurchasePrice As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These inputs use the TTtext.FRW.TTtext control type rather than a standard TextBox.
    ''' </summary>
    Protected WithEvents TXTAccruedINT As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctIntbal As TTtext.FRW.TTtext
    Protected WithEvents TXTAmountInvestment As TTtext.FRW.TTtext
    Protected WithEvents TXTBookValue As TTtext.FRW.TTtext
    Protected WithEvents TXTCostPrice As TTtext.FRW.TTtext
    Protected WithEvents TXTCredAMT As TTtext.FRW.TTtext
    Protected WithEvents TXTDateIssue As TTtext.FRW.TTtext
    Protected WithEvents TXTDateMaturity As TTtext.FRW.TTtext
    Protected WithEvents TXTDatePurchase As TTtext.FRW.TTtext
    Protected WithEvents TXTFaceValue As TTtext.FRW.TTtext
    Protected WithEvents TXTInterestmod As TTtext.FRW.TTtext
    Protected WithEvents TXTInvestcat As TTtext.FRW.TTtext
    Protected WithEvents TXTJournalvoc As TTtext.FRW.TTtext
    Protected WithEvents TXTNameSecurity As TTtext.FRW.TTtext
    Protected WithEvents TXTNoUnits As TTtext.FRW.TTtext
    Protected WithEvents TXTPremiumAMT As TTtext.FRW.TTtext
    Protected WithEvents TXTPurchasePrice As TTtext.FRW.TTtext
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' After MyBase.New returns, VB runs the field initializers above, so all helper objects exist
    ''' before this constructor body, which is empty, completes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

End Class
