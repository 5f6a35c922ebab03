' Declares the server controls and page-level helper objects for a web page that adds
' multi-instrument issuance records. The controls are bound from the page markup, and each helper
' object is built by a field initializer when ASP.NET creates the page instance for a request. One
' field initializer depends on another, so declaration order matters.
#Region "Imports  NameSpaces"
Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Web.UI
Imports TTDateWeb
Imports TTtext
Imports WELNONOFRW
Imports CustInfo.BS
#End Region


Partial Public Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' These WithEvents fields are filled by matching control IDs in the page markup, so renaming
    ''' one without renaming the markup ID leaves it Nothing. WithEvents also lets methods attach to
    ''' the control's events through Handles clauses.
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
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' These fields use the TTtext control type from the imported TTtext library rather than the
    ''' standard TextBox, so they expose that library's members.
    ''' </summary>
    Protected WithEvents TXTInsgrpID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTInstrAmt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTInstrNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMemberID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTNarration As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTOperationID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTTransAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTTransBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTTransOpID As Global.TTtext.FRW.TTtext
    Protected WithEvents VGRDDataGrid As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDBusnDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDCheqDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDInstDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDValueDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTInsgrpID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountDetails As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InstrumentDetails As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HDNOprtn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNPrdID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBOPRDID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Variable declaration - PART 1"

    'Starts - Page specific variables

    Dim objUIFunctions As New clsUIFunctions()
    ''' <summary>
    ''' This reads objUIFunctions, so objUIFunctions must stay declared above it: VB runs field
    ''' initializers in declaration order, and moving this line higher would call FnGetDelimiter on
    ''' Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String

    Dim dsXML As New DataSet
    ''' <summary>
    ''' This starts as an empty ERRMSG XML element instead of an empty string, so anything reading
    ''' it as XML gets a well-formed document even when no message was set.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' This defaults to False, so override stays off unless code sets it during the request.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String

    'Ends - Page specific variables

    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial

    ''' <summary>
    ''' This is created fresh with every page instance, like the other helper objects here, so none
    ''' of them keep state between requests.
    ''' </summary>
    Dim objSecurity As New SAM.ClsSecurity
    'Starts - Functional variables
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage

    Dim StrScrType As String
    '--------------------------------------------

    Dim objOMan As New OM_CustInfo.OM_MultiInstrumentIssuance

    Dim ActionTag As String

    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open-page and add-page names hold the same value, so code that compares or redirects
    ''' with either one points back to this page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_MultiInstrumentIssuance_Add.aspx"
    Dim StrAddPageName As String = "UL_MultiInstrumentIssuance_Add.aspx"

#End Region

    ''' <summary>
    ''' The body is empty, but VB inserts the field initializers above into this constructor after
    ''' the base Page constructor runs. Constructing the page therefore still creates every helper
    ''' object and reads the delimiter.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
