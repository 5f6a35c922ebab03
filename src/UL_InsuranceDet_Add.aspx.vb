#Region "Imports"
Imports System.Data.SqlClient
Imports System.Web
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_Loans
Imports System.Data

#End Region
Partial Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Public Sub New()
        ' The field initializers of this class run right after this base call. ASP.NET builds a
        ' new page instance for every request, so every New object below is created again each
        ' time.
        MyBase.New()
    End Sub

#Region "Global Variables"

    ''---- Generic Variable declaration -----''
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This reads objUIFunctions while the fields are still being set up. Field initializers run in
    ''' declaration order, so objUIFunctions must stay declared above this line, or this call runs
    ''' on Nothing and throws.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String 'Variable to hold the Language that the User has selected
    Private dsXML As New DataSet
    ''' <summary>
    ''' This starts as an empty ERRMSG element, so it is well-formed XML even before any message is
    ''' added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' This is False unless something sets it during the request. Like every field here, it starts
    ''' over on each postback.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String 'to store the Det tab XSD Schema

    ''' <summary>
    ''' This stays Nothing until it is assigned, unlike dsXML above, which is created with the page.
    ''' Reading it before then throws.
    ''' </summary>
    Dim dsFlds As DataSet
    ''---audit trail declaration --- ''
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    ''' <summary>
    ''' Each of these objects is constructed with every page instance, so their constructors run on
    ''' every request and postback.
    ''' </summary>
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    ''---Variable declaration  for component class---''
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' This array is declared without a size, so it is Nothing until it is assigned or ReDim'd.
    ''' Indexing it before that throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' This is Nothing until it is set. HdnScrType posts back with the form, but this field does
    ''' not keep its value between requests.
    ''' </summary>
    Dim StrScrType As String
    ''---object declaration for component Class---"""
    Dim objOMan As New OM_Loans.OM_UL_InsuranceDet_Add
    ''--This variable is used to identify whether the Page is Parent or Child 
    Dim IsChildPage As Boolean 'variable to hold whethe the page is child or not
    Dim ActionTag As String 'Variable to hold the Action Tag(Used to Check whether the User has permissions for doing add/update/delete/print operations)
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip()
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' This string literal names the page V opens. Nothing checks it at build time, so renaming that
    ''' page only fails at run time.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_InsuranceDet_Add.aspx"
    ''' <summary>
    ''' This must match this page's own file name. As a string literal it is not checked when the
    ''' file is renamed.
    ''' </summary>
    Dim StrAddPageName As String = "UL_InsuranceDet_Add.aspx"


#End Region

#Region "Controls"

    ''' <summary>
    ''' Each Protected WithEvents field is bound to the markup control whose ID matches its name. If
    ''' only one side is renamed, the field stays Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs send their values back with the form, so they keep state between requests. The
    ''' plain fields of this class lose their values on every postback.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTPlcMatDt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSanctioamt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTVALDT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPreAmt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLstPaidDt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMATAMT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOthDet As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTINSProp As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsforp As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInswithp As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPlcNop As System.Web.UI.WebControls.Label
    Protected WithEvents TXTLnSancAmt As TTtext.FRW.TTtext
    Protected WithEvents TXTPlcNoL As TTtext.FRW.TTtext
    Protected WithEvents TXTPreamtL As TTtext.FRW.TTtext
    Protected WithEvents TXTLstpaidamtL As TTtext.FRW.TTtext
    Protected WithEvents TXTPlcMatAmtL As TTtext.FRW.TTtext
    Protected WithEvents TXTOthDetL As TTtext.FRW.TTtext
    Protected WithEvents TXTInsforP As TTtext.FRW.TTtext
    Protected WithEvents TXTPlcMatAmtP As TTtext.FRW.TTtext
    Protected WithEvents TXTInswthP As TTtext.FRW.TTtext
    Protected WithEvents TXTPlcNoP As TTtext.FRW.TTtext

#End Region

End Class
