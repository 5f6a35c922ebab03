' Declares the code-behind fields for one ASP.NET page: the HTML and web controls it binds through
' WithEvents, and helper objects and state fields that each page instance creates for itself. All
' state lives in instance fields, so every request gets fresh values. Field initializers run in
' declaration order when the constructor runs, and some initializers depend on fields declared
' before them.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CustInfo
Imports CustInfo.DAL_CustInfo
Imports CustInfo.Common
Imports CustInfo.OM_CustInfo
Imports TTGetInfo

Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.HttpContext

Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Partial Public Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET assigns these protected WithEvents fields to the markup controls whose IDs match,
    ''' and WithEvents lets handlers attach to them with Handles clauses.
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
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VTTNROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTNameOfSecurity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTNameOftheInstitution As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_SecurityDetails As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_PurchaseDetails As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' This must stay above StrSeperator, because that field's initializer calls objUIFunctions;
    ''' moving it below would leave it Nothing when that call runs.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is looked up once per page instance, at construction, with the key "GetIt".
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String

    ''' <summary>
    ''' dsXML is created empty up front, while dsFlds below stays Nothing until some code assigns
    ''' it.
    ''' </summary>
    Dim dsXML As New DataSet

    ''' <summary>
    ''' Starts as an empty ERRMSG XML element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"

    ''' <summary>
    ''' Defaults to False for each new page instance.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String

    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String

    Dim dsFlds As DataSet


    ''Instantiate Auditrial
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial


    ''To instantiate Security class.
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Only the array variable is declared, so it is Nothing until it is assigned.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_MasterEntryForInvestment
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The file names of the view page and of this add page, held as plain strings.
    ''' </summary>
    Private StrOpenPageName As String = "UL_MasterEntryForInvestment_View.aspx"
    Private StrAddPageName As String = "UL_MasterEntryForInvestment_Add.aspx"

    ''' <summary>
    ''' VB runs the field initializers above right after MyBase.New() and in declaration order, so
    ''' each helper object already exists once the constructor returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

End Class
