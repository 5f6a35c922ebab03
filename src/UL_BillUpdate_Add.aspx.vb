' Declares the code-behind state of a web entry page: its navigation buttons, two XML display
' controls, and caption labels paired with TTtext input boxes, plus the helper, data-access,
' audit, security and message objects and the flags and page names that the page's handlers work
' with. Nothing here runs until ASP.NET builds the page for a request. At that point the
' constructor runs the field initializers in declaration order, so every helper object and the
' delimiter string are created fresh for each request.
#Region "Namespace to be imported "

Imports System
Imports System.Web.UI
Imports System.Data
Imports System.Data.OleDb

Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTAPPLICATION
Imports WELNONOFRW.FRW.TTDBACCESS
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web.UI.WebControls

Imports WELNONOFRW.FRW.TTWebPageEvent
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.SAM

#End Region


Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets handler methods attach to these buttons' events with Handles clauses; each
    ''' field stays Nothing until ASP.NET assigns the matching control.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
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
    ''' From here on, a Label named L plus a text-box name captions that TTtext input. The pairs are
    ''' not always adjacent: LTTCHBA1 and LTTCVechAdv sit lower down than their boxes. Label1,
    ''' LTXTGN_Deductions, LTTCOtherRec1 and LTTCOtherRec2 have no matching text box.
    ''' </summary>
    Protected WithEvents LTTCLIC As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCLIC As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCGrpIns As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCGrpIns As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCRecDep As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCRecDep As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCPf As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCPf As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCVolPF As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCVolPF As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCSSLPrin As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCSSLPrin As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCSSLInt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCSSLInt As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCSSLPrin2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCSSLPrin2 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCSSLInt2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCSSLInt2 As Global.TTtext.FRW.TTtext
    Protected WithEvents TTCHBA1 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCHBA2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCHBA2 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCHBA3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCHBA3 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCHBA4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCHBA4 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTGN_Deductions As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCGradPay As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCGradPay As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCAdhocInt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCAdhocInt As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCNewsAllow As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCNewsAllow As Global.TTtext.FRW.TTtext
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCHBA1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCHBAInt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCHBAInt As Global.TTtext.FRW.TTtext
    Protected WithEvents TTCVechAdv As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCOtherRec As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCOtherRec As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCProfTAX As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCProfTAX As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCCompLoan As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCCompLoan As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCIncTax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCIncTax As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCQuarters As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCQuarters As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCScrInt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCScrInt As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCVechAdv As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCNetPay As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTCOtherRec1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCOtherRec2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCNetPay As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


#Region "Class Level Variables"

    ''' <summary>
    ''' Must stay declared above StrSeperator, because field initializers run in textual order; if
    ''' it came later, the FnGetDelimiter call would run on Nothing and throw a
    ''' NullReferenceException.
    ''' </summary>
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Evaluated once per page instance, which means once per request, since ASP.NET creates a new
    ''' page object for every request.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet

    ''' <summary>
    ''' Starts as an empty ERRMSG element, so the error text has a well-formed XML wrapper even
    ''' before anything is written into it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' False by default, so override is off unless page code turns it on.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String

    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until code assigns one; indexing it before
    ''' then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String

    Dim objOMan As New OM_Billupdation


    ''' <summary>
    ''' IsChildPage defaults to False and ActionTag to Nothing until page code sets them.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip

    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' StrAddPageName matches this class's own page name, and StrOpenPageName names the
    ''' corresponding view page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_BillUpdate_View.aspx"
    Dim StrAddPageName As String = "UL_BillUpdate_Add.aspx"

#End Region

    ''' <summary>
    ''' Visual Basic runs the field initializers above right after MyBase.New, in declaration order,
    ''' so every New helper object exists before any page event handler runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
