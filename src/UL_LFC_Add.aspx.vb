' Declares the controls and page-level state of an ASP.NET Web Forms page and contains no event
' handlers or other logic. The WithEvents fields reference the page's buttons, hidden inputs,
' labels, text and date inputs, a dropdown and two Xml controls, so handlers can bind to their
' events through Handles clauses. The private fields are created with each page instance, which
' means once per request. They include helper and data-access objects, a delimiter string that is
' fetched during construction, error-message and override flags, and two page file names.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplication
Imports System.Web.HttpApplicationState
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW
Imports System.EventArgs
Imports System.Diagnostics
Imports System.Data
Imports WELNONO.DAL_WELNONO
Imports TTtext
Imports TTDateWeb
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Xml
Imports WELNONO.SAM
Imports WELNONO.OM_CustInfo

Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET assigns each protected field to the control in the markup whose ID matches the field
    ''' name, so renaming a field without renaming its ID leaves the field Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml web controls render an XML document or string, optionally transformed by XSLT, into the
    ''' page output.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values are posted back with the form, so these three fields carry values
    ''' across round trips without view-state code.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VTTDLFCToDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCLFCAdv As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTCLFCAdv As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTLFCSurrDay As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTLFCSurrDay As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTDLFCLevFrmDt_TEXT As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each date input sits between two labels that share its suffix, one prefixed L and one
    ''' prefixed V, and the same pattern repeats for the other date inputs and the dropdown below.
    ''' </summary>
    Protected WithEvents TTDLFCLevFrmDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDLFCLevFrmDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDLFCLevToDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDLFCLevToDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDLFCLevToDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDLFCCarryDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDLFCCarryDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDLFCCarryDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDLFCSurrDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCSurrDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDLFCSurrDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTFTXTBenefitID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTBenefitID As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTBenefitID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBalance As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTBalance As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTCurBalan As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTCurBalan As Global.TTtext.FRW.TTtext
    Protected WithEvents LCBOLFCSurrLEvTyp As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBOLFCSurrLEvTyp As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents VCBOLFCSurrLEvTyp As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must be declared before
    ''' StrSeperator, whose initializer calls FnGetDelimiter on it during construction.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions : Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim StrScrType As String
    Dim strlang As String
    ''' <summary>
    ''' dsXML starts as an empty DataSet, while dsFlds on the line below has no initializer and
    ''' stays Nothing until it is assigned.
    ''' </summary>
    Dim dsXML As DataSet = New DataSet

    ''' <summary>
    ''' The error message starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Overriding is off unless code sets it to True.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String, dsFlds As DataSet
    Dim objAudTrl As New DAL_AuditTrial

    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' ColnEntVar is an array variable with no bounds, so it is Nothing until it is sized or
    ''' assigned.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ' Declaring object for using [OM_EmpLFC]
    Dim objOMan As New OM_EmpLFC
    ''' <summary>
    ''' IsChildPage defaults to False, like blnHasChildPage below.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    ' Child
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The two page file names are stored as fields so they are not written inline.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LFC_View.aspx"
    Dim StrAddPageName As String = "UL_LFC_Add.aspx"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
