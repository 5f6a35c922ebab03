' Declares the web form page's server controls and the helper objects each page instance uses.
' ASP.NET creates a new page object for every request, so every field below starts again from its
' initializer on each request and keeps no value between postbacks unless it is stored somewhere
' else. Instance field initializers run in the order they are written. That order matters here
' because the delimiter field reads the UI helper created just before it.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDateWeb.TTControl
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTCommon
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Imports WELNONO.SAM
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo
Imports System.Xml
Imports System.Web.Services
Imports System

Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' ASP.NET binds these Protected WithEvents fields to markup controls whose ID matches the
    ''' field name. If a field is renamed here but not in the markup, it stays Nothing at run time.
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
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
    Protected WithEvents LTXTDisb As System.Web.UI.WebControls.Label
    Protected WithEvents LTFirdis As System.Web.UI.WebControls.Label
    Protected WithEvents LTXLasdis As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctsta As System.Web.UI.WebControls.Label
    Protected WithEvents LblAccstatNpa As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTMSEC As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTSSEC As System.Web.UI.WebControls.Label
    Protected WithEvents TXTSecID As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTPropID As System.Web.UI.WebControls.Label
    Protected WithEvents LBLUpdate As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These date entry controls come from the imported TTDateWeb library, not System.Web, so their
    ''' properties and events follow that control's own contract.
    ''' </summary>
    Protected WithEvents TTDTCSEC As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDateason As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TXTMSEC As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTSSEC As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPropID As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblfilename As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblfilenamenew As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblfilenamenew1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txtupdated As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txtupdatedon As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTLasupd As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txtlstappr As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTRezVal As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLinkaccts As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMarket As System.Web.UI.WebControls.Label
    Protected WithEvents LBLAsondate As System.Web.UI.WebControls.Label
    Protected WithEvents LBLAsondat As System.Web.UI.WebControls.Label
    Protected WithEvents LBLNameProp As System.Web.UI.WebControls.Label
    Protected WithEvents LBLNameLegal As System.Web.UI.WebControls.Label
    Protected WithEvents LBLMarBui As System.Web.UI.WebControls.Label
    Protected WithEvents TXTRezVal As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTlinkaccts As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTMarketval As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txtasondate As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTMarBui As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txttotsec As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTProp As System.Web.UI.WebControls.TextBox
    Protected WithEvents CBOSATIS As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOCersai As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOProperty As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTTBulk As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDTBulk As System.Web.UI.WebControls.Label
    Protected WithEvents TXTNameProp As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTNameLegal As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTSanctDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTSancAmt As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTROI As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTRemarks As System.Web.UI.WebControls.TextBox
    Protected WithEvents approval As System.Web.UI.HtmlControls.HtmlButton
    ''' <summary>
    ''' A HiddenField is posted back with the form, so it is the only control type here that carries
    ''' a value round trip without showing it to the user.
    ''' </summary>
    Protected WithEvents hdnviewdetl As System.Web.UI.WebControls.HiddenField

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    'System Related Functionalities 
    Dim ActionTag As String   'A Common Flag to Diasable the  Should I Pass it to the DAL AND Return an XML
    ''' <summary>
    ''' Each helper is created with New in its declaration, so every page instance owns its own set,
    ''' built during construction before any page event runs.
    ''' </summary>
    Dim objErr As New ErrorHandler()
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Public objUIFunctions As New clsUIFunctions


    ''' <summary>
    ''' This initializer calls objUIFunctions, which is declared above it. Moving this line above
    ''' that declaration would run the call while objUIFunctions is still Nothing, throwing a
    ''' NullReferenceException when the page is constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''Page Related Functionalities
    Private strlang As String
    ''' <summary>
    ''' A new, empty DataSet is created for each page instance, so nothing from an earlier request
    ''' is present in it.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element. Code that reads it as XML before any error is recorded
    ''' therefore gets a well-formed element with no content, not an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False, so override stays off for a request unless code sets it.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String   'Used to store the Error Values
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()
    Dim objSecurity As New WELNONO.SAM.ClsSecurity()
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO()
    Dim objXmlMsg As New clsXMLMessage()
    Dim ObjOmMgr As New OM_MainPage     ''Om Manager Class 
    ''' <summary>
    ''' Declared as an array of Collection with no size, so it is Nothing until an array is
    ''' assigned. Indexing it before that throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim objOMan As New WELNONO.OM_CustInfo.OM_LON_ReVal
    Dim IsChildPage As Boolean
    ''' <summary>
    ''' Starts as False on every request because the page object is rebuilt each time.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open and add page names both point to the same data page. As the note says, changing
    ''' either one also requires the matching change in the aspx markup so the two stay in step.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LON_ReVal_Data.aspx"   ''change the page name in the aspx pages also
    Dim StrAddPageName As String = "UL_LON_ReVal_Data.aspx"  ''change the page name in the aspx pages also

End Class
