' Declares the server-side half of a web page. It holds one protected WithEvents field per control
' in the page markup, and the ASP.NET page framework fills each field with the control whose ID
' matches its name. It also holds a set of helper objects and state fields for each page instance.
' ASP.NET creates a new Page object for each request, so every field initializer here runs once
' per request, inside the constructor, in the order the fields are declared. The directive at the
' top chooses one of two Imports, depending on whether the ASPNET64 compilation constant is
' defined. Because the class is Partial, these declarations merge with any other part of the same
' class into one type at compile time.
#If Not ASPNET64 Then
Imports System.Web.HttpApplicationState
#Else
Imports System.Web.HttpApplication64State
#End If

Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.Xsl

Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
Imports WELNONO.DAL_WELNONO.clsWELNONO
Imports WELNONOFRW.FRW.TTXMLMessage

Imports WELNONO.OM_CustInfo

Imports Microsoft.VisualBasic
Imports System.Web
Partial Public Class UL_RefinanceClaimAcCrtn


    Inherits System.Web.UI.Page

    '''<summary>btnChildMnu control.</summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>BtnParent control.</summary>
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>BtnClose control.</summary>
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>BtnHome control.</summary>
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>BtnLogout control.</summary>
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>BtnExit control.</summary>
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>BtnHelp control.</summary>
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>btnGetIt control.</summary>
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>Xml1 control.</summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml

    '''<summary>Xml2 control.</summary>
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml

    '''<summary>msgvalue control.</summary>
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label

    '''<summary>btnGHUHidden control.</summary>
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>HDNCommon control.</summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnPageQryStrVal control.</summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnScrType control.</summary>
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnErrMsgvalue control.</summary>
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>btnHdnErrMsg control.</summary>
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>txtGetIt control.</summary>
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>btnToolHidden control.</summary>
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>ToolTxt control.</summary>
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>PrevToolTxt control.</summary>
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnErrMsgTxt control.</summary>
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnMenuID control.</summary>
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnScreenID control.</summary>
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>Hdnxml control.</summary>
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>hdndt control.</summary>
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>LBLCmpName control.</summary>
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label

    '''<summary>tdMenuPath control.</summary>
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>tdBankName control.</summary>
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>tdPrdDesc control.</summary>
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>tdBusDt control.</summary>
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbModifiedBy control.</summary>
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbModifiedDate control.</summary>
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbRecStatus control.</summary>
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbRecModifiedStatus control.</summary>
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbUsrPnl control.</summary>
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbDatePnl control.</summary>
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbOprTag control.</summary>
    Protected WithEvents sbOprTag As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>sbProcess control.</summary>
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label

    '''<summary>HdnStrTag control.</summary>
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HDN_HDU_PK_ID control.</summary>
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HdnDynTlBrChange control.</summary>
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HDN_URL control.</summary>
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>TXTRefiAcNum control.</summary>
    Protected WithEvents TXTRefiAcNum As Global.TTtext.FRW.TTtext

    '''<summary>TXTChequeNo control.</summary>
    Protected WithEvents TXTChequeNo As Global.TTtext.FRW.TTtext

    '''<summary>TXTRefiID control.</summary>
    Protected WithEvents TXTRefiID As Global.TTtext.FRW.TTtext

    '''<summary>TTFTXTRefiAcNum control.</summary>
    Protected WithEvents TTFTXTRefiAcNum As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>TTFTXTRefiID control.</summary>
    Protected WithEvents TTFTXTRefiID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>HDNOprBrID control.</summary>
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HDNROI control.</summary>
    Protected WithEvents HDNROI As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HDNEMI control.</summary>
    Protected WithEvents HDNEMI As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>HDNTENR control.</summary>
    Protected WithEvents HDNTENR As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>LCBOPrinrepay control.</summary>
    Protected WithEvents LCBOPrinrepay As Global.System.Web.UI.WebControls.Label

    '''<summary>LTTDChequeDt_TEXT control.</summary>
    Protected WithEvents LTTDChequeDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>LTXTRefiAcNum control.</summary>
    Protected WithEvents LTXTRefiAcNum As Global.System.Web.UI.WebControls.Label

    '''<summary>LTXTChequeNo control.</summary>
    Protected WithEvents LTXTChequeNo As Global.System.Web.UI.WebControls.Label

    '''<summary>LTXTRefiID control.</summary>
    Protected WithEvents LTXTRefiID As Global.System.Web.UI.WebControls.Label

    '''<summary>VCBOPurpose control.</summary>
    Protected WithEvents VCBOPurpose As Global.System.Web.UI.WebControls.Label

    '''<summary>VTTDChequeDt_TEXT control.</summary>
    Protected WithEvents VTTDChequeDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>VTXTRefiAcNum control.</summary>
    Protected WithEvents VTXTRefiAcNum As Global.System.Web.UI.WebControls.Label

    '''<summary>VTXTChequeNo control.</summary>
    Protected WithEvents VTXTChequeNo As Global.System.Web.UI.WebControls.Label

    '''<summary>VTXTRefiID control.</summary>
    Protected WithEvents VTXTRefiID As Global.System.Web.UI.WebControls.Label

    '''<summary>DTXTRefiAcNum control.</summary>
    Protected WithEvents DTXTRefiAcNum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>DTXTRefiID control.</summary>
    Protected WithEvents DTXTRefiID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>TTDChequeDt control.</summary>
    Protected WithEvents TTDChequeDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>LTXTPGCaption control.</summary>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>btnHidden control.</summary>
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>divDet control.</summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>divKeyF control.</summary>
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>LTXTBorrw control.</summary>
    Protected WithEvents LTXTBorrw As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTBorrw control.</summary>
    Protected WithEvents TXTBorrw As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTClaimAmt control.</summary>
    Protected WithEvents LTXTClaimAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTClaimAmt control.</summary>
    Protected WithEvents TXTClaimAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTIntrFreq control.</summary>
    Protected WithEvents LTXTIntrFreq As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTIntrFreq control.</summary>
    Protected WithEvents TXTIntrFreq As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTCatg control.</summary>
    Protected WithEvents LTXTCatg As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTCatg control.</summary>
    Protected WithEvents TXTCatg As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTClaimNo control.</summary>
    Protected WithEvents LTXTClaimNo As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTClaimNo control.</summary>
    Protected WithEvents TXTClaimNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTDisbAmt control.</summary>
    Protected WithEvents LTXTDisbAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTDisbAmt control.</summary>
    Protected WithEvents TXTDisbAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTIntrPay control.</summary>
    Protected WithEvents LTXTIntrPay As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTIntrPay control.</summary>
    Protected WithEvents TXTIntrPay As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTTenr control.</summary>
    Protected WithEvents LTXTTenr As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTTenr control.</summary>
    Protected WithEvents TXTTenr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>IntrMode control.</summary>
    Protected WithEvents IntrMode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>CBOClaimBased control.</summary>
    Protected WithEvents CBOClaimBased As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>LTXTIntrRt control.</summary>
    Protected WithEvents LTXTIntrRt As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTIntrRt control.</summary>
    Protected WithEvents TXTIntrRt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTIntrMode control.</summary>
    Protected WithEvents LTXTIntrMode As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTIntrMode control.</summary>
    Protected WithEvents TXTIntrMode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTIntrCalc control.</summary>
    Protected WithEvents LTXTIntrCalc As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTIntrCalc control.</summary>
    Protected WithEvents TXTIntrCalc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTTDBusnDt_TEXT control.</summary>
    Protected WithEvents LTTDBusnDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>TTDDisbDt control.</summary>
    Protected WithEvents TTDDisbDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>TTDStartDt control.</summary>
    Protected WithEvents TTDStartDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>TTDMatDt control.</summary>
    Protected WithEvents TTDMatDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>BtnEligibility control.</summary>
    Protected WithEvents BtnEligibility As Global.System.Web.UI.WebControls.Button

    '''<summary>BtnAcctDetls control.</summary>
    Protected WithEvents BtnAcctDetls As Global.System.Web.UI.WebControls.Button

    '''<summary>LTXTEId control.</summary>
    Protected WithEvents LTXTEId As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTEId control.</summary>
    Protected WithEvents TXTEId As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTEAppliPrd control.</summary>
    Protected WithEvents LTXTEAppliPrd As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTEAppliPrd control.</summary>
    Protected WithEvents TXTEAppliPrd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>EGrid control.</summary>
    Protected WithEvents EGrid As Global.System.Web.UI.WebControls.GridView

    '''<summary>AcctGrid control.</summary>
    Protected WithEvents AcctGrid As Global.System.Web.UI.WebControls.GridView

    '''<summary>PEligible control.</summary>
    Protected WithEvents PEligible As Global.System.Web.UI.WebControls.Panel

    '''<summary>PAcctDetl control.</summary>
    Protected WithEvents PAcctDetl As Global.System.Web.UI.WebControls.Panel

    '''<summary>GRDAPrdDet control.</summary>
    Protected WithEvents GRDAPrdDet As Global.WELNONO.Grid

    '''<summary>LTXTRefiOS control.</summary>
    Protected WithEvents LTXTRefiOS As Global.System.Web.UI.WebControls.Label

    '''<summary>BTNClaimProcess control.</summary>
    Protected WithEvents BTNClaimProcess As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>gridclaim control.</summary>
    Protected WithEvents gridclaim As Global.System.Web.UI.WebControls.GridView

    '''<summary>CBOIntFreq control.</summary>
    Protected WithEvents CBOIntFreq As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>CBOIntPay control.</summary>
    Protected WithEvents CBOIntPay As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>CBOIntCalc control.</summary>
    Protected WithEvents CBOIntCalc As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>CBOIntmode control.</summary>
    Protected WithEvents CBOIntmode As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>CBOPrinrepay control.</summary>
    Protected WithEvents CBOPrinrepay As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>TXTRefiOS control.</summary>
    Protected WithEvents TXTRefiOS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>LTXTSecOS control.</summary>
    Protected WithEvents LTXTSecOS As Global.System.Web.UI.WebControls.Label

    '''<summary>LTXTNarr control.</summary>
    Protected WithEvents LTXTNarr As Global.System.Web.UI.WebControls.Label

    '''<summary>TXTNarr control.</summary>
    Protected WithEvents TXTNarr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>TXTSecOS control.</summary>
    Protected WithEvents TXTSecOS As Global.System.Web.UI.WebControls.TextBox

#Region " Web Form Designer Generated Code "

    'Required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Placeholder declaration required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' The body is empty, but VB runs every instance field initializer below as part of this
    ''' constructor, before the body. Building the page therefore creates the error handler, the
    ''' string and UI helpers, the DataSet, the audit, security, data-access and XML message objects
    ''' and both OM objects. If any of those constructors throws, the exception surfaces here and no
    ''' page instance is produced.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A class-level Dim declares a Private field in VB, so the Dim fields below are as private as
    ''' the ones marked Private. A String field with no initializer starts as Nothing rather than a
    ''' zero-length string, so any member call on ActionTag before it is assigned would throw a
    ''' NullReferenceException.
    ''' </summary>
    Dim ActionTag As String

    ''' <summary>
    ''' Created per page instance, so error-handling state is never carried over from one request to
    ''' the next.
    ''' </summary>
    Dim objErr As New ErrorHandler
    ''' <summary>
    ''' A new string helper is created for each page instance. Nothing in these declarations shares
    ''' it across requests.
    ''' </summary>
    Dim objTdll As New StrManip
    ''' <summary>
    ''' Must stay above StrSeperator, whose initializer calls into this object while the page is
    ''' being constructed.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' VB runs instance field initializers in declaration order, so objUIFunctions already exists
    ''' when this line runs. If this declaration moved above objUIFunctions, the call would be made
    ''' on Nothing and page construction would fail with a NullReferenceException. The delimiter is
    ''' looked up once per page instance with the key "GetIt" and then kept for the rest of the
    ''' request.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' Starts as Nothing. Like ActionTag, it has no value until something assigns it.
    ''' </summary>
    Dim strlang As String

    ''' <summary>
    ''' Created as an empty DataSet with no tables, so it can be filled directly. dsFlds below, by
    ''' contrast, is Nothing until assigned.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as a well-formed XML fragment: a single ERRMSG root element with no children. Because
    ''' of that it can be parsed as XML even before any error text has been added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts False for every new page instance, so an override allowed during one request does not
    ''' carry into the next.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False

    ''' <summary>
    ''' Kept separate from StrErrMsg and not initialized, so it is Nothing rather than an XML
    ''' fragment until assigned.
    ''' </summary>
    Dim StrRtnErrMsg As String

    ''' <summary>
    ''' Nothing until assigned; string operations on it before that would throw.
    ''' </summary>
    Dim StrXmlCaption As String
    ''' <summary>
    ''' Also Nothing until assigned.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' No New here, so this is Nothing until a DataSet is assigned. Reading its Tables before then
    ''' throws, unlike dsXML, which exists from construction.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' A new audit-trail data-access object is created for each page instance.
    ''' </summary>
    Private objAudTrl As New DAL_AuditTrial
    ''' <summary>
    ''' A new security object is created for each page instance.
    ''' </summary>
    Private objSecurity As New SAM.ClsSecurity
    ''' <summary>
    ''' Written with the namespace-qualified type name. The Imports at the top also bring the
    ''' clsWELNONO members into scope.
    ''' </summary>
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    ''' <summary>
    ''' A new XML message helper is created for each page instance, alongside the other per-request
    ''' helpers.
    ''' </summary>
    Dim objXmlMsg As New clsXMLMessage

    ''' <summary>
    ''' A main-page OM object is built during page construction, so any work its constructor does
    ''' happens on every request.
    ''' </summary>
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' An array of Microsoft.VisualBasic Collection objects declared without bounds, so the array
    ''' itself is Nothing until ReDim or an assignment gives it a size. Each Collection placed in it
    ''' indexes its items from 1, not 0.
    ''' </summary>
    Private ColnEntVar() As Collection

    ''' <summary>
    ''' Created with the page and kept for the life of this page instance only.
    ''' </summary>
    Private objOMan As New OM_RefinanceAcCrtn



    ''' <summary>
    ''' A Boolean field with no initializer starts False, the same value that blnHasChildPage is
    ''' given explicitly on the next line.
    ''' </summary>
    Private IsChildPage As Boolean ''//Purpose :Declare the Flag variable for to be is there is Child Page or not.
    ''' <summary>
    ''' The explicit False makes the starting state visible, but it matches the default a Boolean
    ''' field would have anyway.
    ''' </summary>
    Private blnHasChildPage As Boolean = False ''//Purpose : Declare the Flag variable to set is there is Child Page.
    '*BEGIN: Child Form Specific--------------------------------------------
    Private StrOpenPageName As String = "UL_RefinanceClaimAcCrtn.aspx" ''//Purpose :Declare the variable for to be order the child form.
    ''' <summary>
    ''' Holds the same file name as StrOpenPageName, this page's own .aspx file, so both fields
    ''' refer to this page unless one of them is reassigned.
    ''' </summary>
    Private StrAddPageName As String = "UL_RefinanceClaimAcCrtn.aspx"
    '*END: Child Form Specific----------------------------------------------
    Dim dsclaim As DataSet
End Class
