' Sets up the page-level state for a web form: helper and data-access objects created once per
' page instance, working strings and datasets, flags, and the server-control fields that ASP.NET
' binds to the page markup. Field initializers run in declaration order when the page object is
' constructed, and ASP.NET builds a new page object for each request, so each request gets fresh
' copies. With Option Strict On, any narrowing conversion added to this class must be written
' explicitly or it will not compile.
Option Strict On
Option Explicit On
Option Infer On


Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Resources
Imports WELNONO.OM_CustInfo
Imports WELNONO.SM.ws_MST_DBSApprovalHelper


Partial Class UL_CrDetail_Add
    Inherits System.Web.UI.Page

    'Common dll object references
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Depends on objUIFunctions having been created by the line above, because field initializers
    ''' run top to bottom; moving this above that declaration would call a method on Nothing while
    ''' the page is being constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string, so the value is already
    ''' well-formed XML before any message is placed in it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False 'When Override Flag is set, the binding wil not bind invalid data in the web controls
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML, this DataSet is not created here and stays Nothing until something assigns it.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' An array with no size given, so it is Nothing until it is sized or assigned, and indexing it
    ''' before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_EmpCareer
    ''' <summary>
    ''' Defaults to False, the same value blnHasChildPage gets from its explicit initializer below.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Page file names are kept as literal strings; the add-page name matches this page's own file
    ''' name.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_CrDetail_View.aspx"
    Dim StrAddPageName As String = "UL_CrDetail_Add.aspx"

#Region " Web Form Designer Generated Code "


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object


#End Region
#Region " Web Form Designer Generated Controls "

    ''' <summary>
    ''' ASP.NET assigns these Protected fields to the markup controls whose IDs match the field
    ''' names, and WithEvents lets handler methods attach through Handles clauses; a field renamed
    ''' without its markup ID stays Nothing.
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
    ''' <summary>
    ''' This is the only control here declared with a type outside System.Web.UI; its type comes
    ''' from the TTtext.FRW namespace.
    ''' </summary>
    Protected WithEvents TXTReason As TTtext.FRW.TTtext
    Protected WithEvents VGRDGrdservice As System.Web.UI.WebControls.Label
    Protected WithEvents VGRDGrdtrans As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDepFrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDepToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDfrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSrEndDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSrStrDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBranchID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_PreviousExperience As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_TransferDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_DeputationDetails As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents LCaption As System.Web.UI.WebControls.Label

#End Region

End Class
