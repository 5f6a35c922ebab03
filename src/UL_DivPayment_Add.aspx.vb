' Holds the page-level state for an ASP.NET page class and declares no behaviour of its own. It
' has helper objects built with New, flags and strings that start with default values, and server
' controls declared Protected WithEvents so they can be reached from the class by ID. Because
' ASP.NET builds a new page instance for each request, every field here is created again each time
' and carries nothing over between postbacks unless other code stores it.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo
Imports TTDateWeb
Imports Microsoft.VisualBasic
Partial Class UL_DivPayment_Add
    Inherits System.Web.UI.Page

#Region " Local variable declaration "

    Dim ActionTag As String
    ''' <summary>
    ''' The helper objects built with New in these field initializers are created once for each page
    ''' instance, so each request gets its own fresh set.
    ''' </summary>
    Dim objErr As New TTErrorHandler.ErrorHandler
    Dim objTdll As New TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions on the line above already
    ''' exists when this call runs. Moving this declaration above it would make the call run on
    ''' Nothing and throw during page construction.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG XML element, not an empty string, so the value is well-formed XML
    ''' before any message is put into it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    ''' <summary>
    ''' These Protected WithEvents fields refer to controls by ID, so a field that is renamed
    ''' without its matching control ID changing too stays Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New TTAuditTrail.DAL_AuditTrial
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
    Dim objSecurity As New SAM.ClsSecurity

    Protected WithEvents VCHKCHKForIDH As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLBusnDt As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLShareAmount As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLShrAmt As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNInsGrpID As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNNoOfShr As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCertNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistFrom As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistTo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTOprID As System.Web.UI.WebControls.Label
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until some code assigns it, and indexing it
    ''' before that throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Private objOMan As New OM_DivPayLdgr

    ''' <summary>
    ''' Left without an initializer, so like any Boolean field it starts False. It is a separate
    ''' flag from blnHasChildPage below.
    ''' </summary>
    Dim IsChildPage As Boolean

    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    Protected WithEvents HDNQryVUAcronym As System.Web.UI.HtmlControls.HtmlInputHidden

    Dim blnHasChildPage As Boolean = False

#End Region

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region " Page Level Variables "

    ''' <summary>
    ''' StrAddPageName matches this page's own file name, while StrOpenPageName names the matching
    ''' View page. These are plain string fields, so renaming either .aspx file means changing the
    ''' value here by hand.
    ''' </summary>
    Private StrOpenPageName As String = "UL_DivPayment_View.aspx"
    Private StrAddPageName As String = "UL_DivPayment_Add.aspx"

    Protected WithEvents LTXTDivRate As System.Web.UI.WebControls.Label
    Protected WithEvents TXTDivRate As TTtext.FRW.TTtext
    Protected WithEvents LTXTDinAmt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFromYr As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFromYr As TTtext.FRW.TTtext
    Protected WithEvents VTXTFromYr As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTToYr As System.Web.UI.WebControls.Label
    Protected WithEvents TXTToYr As TTtext.FRW.TTtext
    Protected WithEvents VTXTToYr As System.Web.UI.WebControls.Label
    Protected WithEvents TXTDinAmt As TTtext.FRW.TTtext
    Protected WithEvents LTXTDistTo As System.Web.UI.WebControls.Label

#End Region

    ''' <summary>
    ''' The controls in this block form sets that share a suffix (BRSAcctID, BRSPrdId) with
    ''' different prefixes. A new field added in the same style needs its own set of matching
    ''' declarations.
    ''' </summary>
    Protected WithEvents DTXTBRSAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBRSPrdId As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTBRSAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBRSPrdId As System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTBRSAcctID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBRSPrdId As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTBRSAcctID As TTtext.FRW.TTtext
    Protected WithEvents TXTBRSPrdId As TTtext.FRW.TTtext
    Protected WithEvents VTXTBRSAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBRSPrdId As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' ProdID follows the same grouping, with a Label, a TTtext input and a second Label under one
    ''' suffix.
    ''' </summary>
    Protected WithEvents LTXTProdID As System.Web.UI.WebControls.Label
    Protected WithEvents TXTProdID As TTtext.FRW.TTtext
    Protected WithEvents VTXTProdID As System.Web.UI.WebControls.Label


End Class
