' Declares the code-behind for an ASP.NET page: its server controls and the fields its code
' shares. The controls are wired with WithEvents, and the fields are helper objects, strings and
' flags. Instance field initializers run in declaration order each time the page object is built.
' ASP.NET builds a new page object for every request, so none of these values lasts across
' postbacks on its own.
Imports System
Imports System.Web
Imports System.Xml
Imports System.Data
Imports System.Web.UI

Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Imports WELNONO.SAM
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo

Partial Public Class UL_Claim_Reject
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to these controls. ASP.NET fills each
    ''' field from the markup control whose ID matches, so renaming one here or in the markup breaks
    ''' that link.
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
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTTotOutstng As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDBusnDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDBusnDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents BtnEligibility As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnAcctDetls As Global.System.Web.UI.WebControls.Button
    Protected WithEvents LTXTEId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEAppliPrd As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEAppliPrd As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents EGrid As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gridclaim As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gridclaimdet As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents PEligible As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents GRDAPrdDet As Grid
    Protected WithEvents CBOCDbField As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOCondtn As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPriority As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents BTNClaimProcess_new As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    ''' <summary>
    ''' These are instance fields, so each request starts over with the initial values shown.
    ''' </summary>
    Dim strXMLHeader1 As String
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer calls FnGetDelimiter while the page is being built, so it depends on
    ''' objUIFunctions on the line above being created first. If this line moved above that
    ''' declaration, objUIFunctions would still be Nothing and construction would throw a
    ''' NullReferenceException.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' StrErrMsg starts as an empty ERRMSG element rather than Nothing, so it holds well-formed XML
    ''' even before any error text is set.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' blnAllowOverride is False until code sets it.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' ColnEntVar has no bounds, so it stays Nothing until it is assigned or ReDim'd.
    ''' </summary>
    Dim ColnEntVar() As Collection

    'Added for parent child relation
    Dim objOMan As New OM_Claim_Reject
    ''' <summary>
    ''' IsChildPage has no initializer, so it defaults to False on every request.
    ''' </summary>
    Dim IsChildPage As Boolean
    'Added for parent child relation
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' StrOpenPageName and StrAddPageName both start as this page's own file name.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Claim_Reject.aspx"
    Dim StrAddPageName As String = "UL_Claim_Reject.aspx"

    ''' <summary>
    ''' dsclaim is only declared, so it is Nothing until assigned. dsXML, by contrast, is created
    ''' with New.
    ''' </summary>
    Dim dsclaim As DataSet
    Dim objdal As New DAL_Claim_Reject
End Class
