' Declares the server controls, helper objects and page-level state of an ASP.NET page; there are
' no event handlers. Most input fields are declared in a group with Label fields that share the
' field's name plus an L or V prefix. The three lookup fields (seller code, service provider, old
' account link) each also get a plain TextBox with a D prefix and an HtmlInputButton with a TTF
' prefix. Every helper object is created by a field initializer, so a new set exists for each page
' instance. Because ASP.NET builds a new Page object for every request, none of these fields keep
' their values across postbacks.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Diagnostics
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTConstant
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Imports TTDeveloper = WELNONOFRW.FRW.TTDeveloper
Imports TTtext.FRW
Imports System.Web.UI.WebControls.WebControl
Imports System.Text
Imports TTDateWeb
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.Script.Serialization
Imports System.Configuration
Imports System.Web.Services

Partial Public Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Being declared WithEvents, these buttons can have server-side handlers attached with a
    ''' Handles clause.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    '***********Xml Declaration***************

#Region "Screen Customer Program Labels and Textboxes Declration "
    '****************Header Labels
    '****************Footer Datas

    'Toolbar Authorization

    '****************End Of Screen Labels

    Protected WithEvents TXTAssetDesc As TTtext.FRW.TTtext

    Protected WithEvents VTXTAssetDesc As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSellerCode As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' The seller code is the first of three lookup groups with the same shape: a TTtext input, a
    ''' D-prefixed TextBox and a TTF-prefixed button.
    ''' </summary>
    Protected WithEvents TXTSellerCode As TTtext.FRW.TTtext

    Protected WithEvents DTXTSellerCode As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTSellerCode As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOAssetType As System.Web.UI.WebControls.Label

    Protected WithEvents CBOAssetType As System.Web.UI.WebControls.DropDownList
    Protected WithEvents VCBOAssetType As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInvoiceNo As System.Web.UI.WebControls.Label

    Protected WithEvents TXTInvoiceNo As TTtext.FRW.TTtext
    Protected WithEvents VTXTInvoiceNo As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The L-prefixed caption label for this date is declared near the end of the region, after the
    ''' speed fields, not next to the control.
    ''' </summary>
    Protected WithEvents TTDInvoiceDate As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDInvoiceDate_TEXT As System.Web.UI.WebControls.Label

    Protected WithEvents LTTDDateOfPurchase_TEXT As System.Web.UI.WebControls.Label

    Protected WithEvents TTDDateOfPurchase As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfPurchase_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDDateOfInstall_TEXT As System.Web.UI.WebControls.Label

    Protected WithEvents TTDDateOfInstall As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfInstall_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTQty As System.Web.UI.WebControls.Label

    Protected WithEvents TXTQty As TTtext.FRW.TTtext
    Protected WithEvents VTXTQty As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPriceForQty As System.Web.UI.WebControls.Label

    Protected WithEvents TXTPriceForQty As TTtext.FRW.TTtext
    Protected WithEvents VTXTPriceForQty As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTotalPrice As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' No V-prefixed label is declared for the total price, unlike the quantity and price fields
    ''' above it.
    ''' </summary>
    Protected WithEvents TXTTotalPrice As TTtext.FRW.TTtext
    Protected WithEvents LTXTGN_GuranteeDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTServiceProvider As System.Web.UI.WebControls.Label

    Protected WithEvents TXTServiceProvider As TTtext.FRW.TTtext

    Protected WithEvents DTXTServiceProvider As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTServiceProvider As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGuranteePeriod As System.Web.UI.WebControls.Label

    Protected WithEvents TXTGuranteePeriod As TTtext.FRW.TTtext
    Protected WithEvents VTXTGuranteePeriod As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDGuranteeExpDate_TEXT As System.Web.UI.WebControls.Label

    Protected WithEvents TTDGuranteeExpDate As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDGuranteeExpDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPolicyNo As System.Web.UI.WebControls.Label

    Protected WithEvents TxtPolicyNo As TTtext.FRW.TTtext
    Protected WithEvents LTXTDateOfInsurance As System.Web.UI.WebControls.Label

    Protected WithEvents TTDDateOfInsurance As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfInsurance_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateOfExpiry As System.Web.UI.WebControls.Label

    Protected WithEvents TTDDateOfExpiry As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfExpiry_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsuranceCompanyValue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsuranceValue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPremiumPaid As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTProvForDepre As System.Web.UI.WebControls.Label

    Protected WithEvents TXTProvForDepre As TTtext.FRW.TTtext
    Protected WithEvents LTXTClosureMode As System.Web.UI.WebControls.Label

    Protected WithEvents TXTClosureMode As TTtext.FRW.TTtext
    Protected WithEvents LTTDClosureDate_TEXT As System.Web.UI.WebControls.Label

    Protected WithEvents TTDClosureDate As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDClosureDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOldAcctLink As System.Web.UI.WebControls.Label

    Protected WithEvents TXTOldAcctLink As TTtext.FRW.TTtext

    Protected WithEvents DTXTOldAcctLink As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTOldAcctLink As System.Web.UI.WebControls.Label
    Protected WithEvents LMULSplRmk1 As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Both special remark fields are plain TextBoxes rather than TTtext controls.
    ''' </summary>
    Protected WithEvents MULSplRmk1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents LMULSplRmk2 As System.Web.UI.WebControls.Label

    Protected WithEvents MULSplRmk2 As System.Web.UI.WebControls.TextBox

    ''' <summary>
    ''' The TTF-prefixed buttons are grouped here, away from the lookup fields they share names
    ''' with.
    ''' </summary>
    Protected WithEvents TTFTXTAssetSubCategory As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSellerCode As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTServiceProvider As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOldAcctLink As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTHardDiskCapacity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRamCapacity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSpeed As System.Web.UI.WebControls.Label

    Protected WithEvents TXTHardDiskCapacity As TTtext.FRW.TTtext

    Protected WithEvents TXTRamCapacity As TTtext.FRW.TTtext

    Protected WithEvents TXTSpeed As TTtext.FRW.TTtext
    Protected WithEvents LTTDInvoiceDate_TEXT As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' TxtDepre is a plain TextBox, while the depreciation provision field above is a TTtext
    ''' control.
    ''' </summary>
    Protected WithEvents TxtDepre As System.Web.UI.WebControls.TextBox

#End Region


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' Only calls the base constructor. In VB the field initializers below run right after
    ''' MyBase.New, so every New helper object exists before any page event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region " ClassLevel Declarations "
    ''' <summary>
    ''' Holds Nothing until some code assigns it.
    ''' </summary>
    Dim ActionTag As String
    ''' <summary>
    ''' Initializers run in declaration order, so the objects declared from here down are built one
    ''' after another when the page is constructed.
    ''' </summary>
    Dim objErr As New ErrorHandler
    Dim objTdll As New TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer depends on objUIFunctions, which is declared just above. If the two lines
    ''' were swapped, objUIFunctions would still be Nothing and constructing the page would throw a
    ''' NullReferenceException.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String

    'XML TypeCasting declaration ( DataSet)	
    Dim dsXML As New DataSet

    'ErrMessage
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts as False for every request because the page instance is new each time.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    'Tag Type Caption
    Dim StrXmlCaption As String

    'Tag Type MasterSchema
    Dim StrDetXmlSchema As String

    'Dataset of Controls and its criteria
    Dim dsFlds As DataSet

    'Audit Trail Setting
    Dim objAudTrl As New DAL_AuditTrial

    'Security
    Dim objSecurity As New SAM.ClsSecurity

    ''' <summary>
    ''' Created eagerly with the other helpers, whether or not a given request uses it.
    ''' </summary>
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO

    'XML Message
    Dim objXmlMsg As New clsXMLMessage
    '***************Generic Master Declaration***************
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared as an array of Collection with no size, so it stays Nothing until something assigns
    ''' it. Indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' Another eagerly created helper, so its constructor runs on every request to this page.
    ''' </summary>
    Dim objOMan As New OM_CustInfo.OM_Purchase_1
    ''' <summary>
    ''' Defaults to False. Only code that assigns it can change that.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' Like the other helpers, a fresh instance exists for each request.
    ''' </summary>
    Dim objEncoder As New TTDeveloper.Encoder
    'Declare Keyfield Variable for checking Boolean fromula.
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' A page file name kept as a string. It differs from the page's own file name, which is held
    ''' in the field below.
    ''' </summary>
    Private StrOpenPageName As String = "UL_Purchase_View.aspx"
    ''' <summary>
    ''' Matches this page's own file name, so code can name the current page without hard-coding it
    ''' again.
    ''' </summary>
    Private StrAddPageName As String = "UL_Purchase_Add_1.aspx"

#End Region
End Class
