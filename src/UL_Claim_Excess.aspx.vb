' Declares the server controls and the per-request state of a web page class. The WithEvents
' fields receive the controls from the matching markup. The instance fields create helper,
' data-access and message objects as soon as the page object is built. ASP.NET builds a new page
' object for each request, so none of these values carry over between requests. Field initializers
' run top to bottom in declaration order, before any page event fires.
Imports System.Web.UI
Imports System.Data
Imports System.Xml
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_MainPage = WELNONOFRW.FRW.TTNavPages.OM_MainPage
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports WELNONOFRW.FRW.TTControlSerialize
Imports WELNONOFRW.FRW.TTXMLQuery
Imports WELNONOFRW.SAM.ClsSecurity
Imports WELNONOFRW.FRW.clsGlobal
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTArchive
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTTranslation
Imports WELNONOFRW.FRW.TTDataFormat
Imports WELNONOFRW.FRW.TTFileUploadDownload
Imports WELNONOFRW.FRW.TTRetrieveDtls
Imports WELNONOFRW.FRW.TTCommonLib
Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. ASP.NET fills each field from the
    ''' markup control whose ID equals the field name, so renaming a field without changing the
    ''' markup leaves it Nothing.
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
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTTotOutstng As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDBusnDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDBusnDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents BtnEligibility As System.Web.UI.WebControls.Button
    Protected WithEvents BtnAcctDetls As System.Web.UI.WebControls.Button
    Protected WithEvents LTXTEId As System.Web.UI.WebControls.Label
    Protected WithEvents TXTEId As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEAppliPrd As System.Web.UI.WebControls.Label
    Protected WithEvents TXTEAppliPrd As System.Web.UI.WebControls.TextBox
    Protected WithEvents EGrid As System.Web.UI.WebControls.GridView
    Protected WithEvents PEligible As System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As System.Web.UI.WebControls.Panel
    Protected WithEvents GRDAPrdDet As WELNONO.Grid
    Protected WithEvents CBOCDbField As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOCondtn As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPriority As System.Web.UI.WebControls.DropDownList
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' The body is empty, but VB runs the instance field initializers below at its start, so each
    ''' page object gets its own helper objects before any page event.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    Dim strXMLHeader1 As String
    Dim ActionTag As String

    Dim objErr As New ErrorHandler()
    Dim objTdll As New StrManip
    Dim objUIFunctions As clsUIFunctions = New clsUIFunctions
    ''' <summary>
    ''' This line needs objUIFunctions to exist already. Initializers run top to bottom, so moving
    ''' this line above that field would call FnGetDelimiter on Nothing and fail while the page is
    ''' being constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As DataSet = New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, which is a well-formed XML fragment rather than an empty
    ''' string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"

    ''' <summary>
    ''' Starts as False on every request because each request gets a new page object.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String

    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As SAM.ClsSecurity = New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_CustInfo.OM_Claim_Excess

    ''' <summary>
    ''' Has no initializer, so it is False until assigned, the same starting value blnHasChildPage
    ''' sets explicitly.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields hold this page's own file name.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Claim_Excess.aspx"
    Dim StrAddPageName As String = "UL_Claim_Excess.aspx"
    Dim objdal As New DAL_CustInfo.DAL_Claim_Excess

End Class
