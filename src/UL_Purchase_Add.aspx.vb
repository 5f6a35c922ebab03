' Declares the server controls and page-level fields of the partial page class UL_Purchase_Add,
' which holds no logic of its own: every member is a field. Each control is Protected WithEvents,
' so the page class compiled from the markup can bind it by ID, and any part of this partial class
' can attach handlers with Handles clauses. The imports of classes such as HttpServerUtility,
' HttpContext and TTErrorHandler let their shared members be used unqualified. The private fields
' at the end hold per-request working state.
#Region " Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplicationState
Imports System.Web.HttpApplication
Imports System.Web.HttpContext
Imports System.Xml
Imports System.Web.UI
Imports ObjTransactionMgr
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web.UI.WebControls


#End Region

Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Plain HTML input buttons marked runat=server; each one raises ServerClick on the server only
    ''' if a handler is attached.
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
    ''' An Xml web control renders an XML document, optionally through an XSLT transform, from
    ''' whatever document and transform sources are assigned to it before rendering.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs carry their Value to the browser and back: whatever the client script leaves
    ''' in them is what the server reads on the next postback.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Table cells only render the text assigned on the server; the browser posts nothing back for
    ''' them.
    ''' </summary>
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' AccountID, BrID and PrdID each appear as a TextBox, a Label, a lookup button and a TTtext
    ''' control, so renaming one of these fields means updating the matching controls in the markup
    ''' as well.
    ''' </summary>
    Protected WithEvents DTXTAccountID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTPrdID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNOprBrId As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTAccountID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTAccountID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' TTtext controls come from an external library; their behaviour is not defined in this class.
    ''' </summary>
    Protected WithEvents TXTAccountID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Generic HTML controls, here div elements; setting Visible to False leaves the element and
    ''' all its children out of the rendered page.
    ''' </summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents TxtInsuranceCompanyValue As Global.TTtext.FRW.TTtext
    Protected WithEvents TxtInsuranceValue As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTDateOfExpiry As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' TTDateWeb comes from an external library; the _TEXT labels beside these controls are
    ''' separate Label fields.
    ''' </summary>
    Protected WithEvents TTDDateOfExpiry As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfExpiry_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsuranceCompanyValue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsuranceValue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPremiumPaid As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTProvForDepre As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTProvForDepre As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTClosureMode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTClosureMode As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTDClosureDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDClosureDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDClosureDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOldAcctLink As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTOldAcctLink As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTOldAcctLink As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTOldAcctLink As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LMULSplRmk1 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A plain TextBox posts its text back as a raw string, and its declaration places no length or
    ''' format limit on it.
    ''' </summary>
    Protected WithEvents MULSplRmk1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LMULSplRmk2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents MULSplRmk2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTFTXTAssetSubCategory As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSellerCode As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTServiceProvider As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOldAcctLink As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTHardDiskCapacity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRamCapacity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSpeed As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTHardDiskCapacity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRamCapacity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSpeed As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTDInvoiceDate_TEXT As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A DropDownList posts back only the selected value; by default its item list is kept across
    ''' postbacks in view state.
    ''' </summary>
    Protected WithEvents cboCategory As Global.System.Web.UI.WebControls.DropDownList

    ''' <summary>
    ''' The Visual Studio Web Forms designer declares this placeholder field.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

#Region "Variables Declaration"
    ''' <summary>
    ''' Dim at class level declares private instance fields. ASP.NET creates a new page instance for
    ''' each request, so these values are lost between postbacks unless they are stored somewhere
    ''' that persists.
    ''' </summary>
    Dim ActionTag As String
    Dim strlang As String
    Dim StrRtnErrMsg As String

    ''' <summary>
    ''' Strings declared this way start as Nothing, not as an empty string, until they are assigned.
    ''' </summary>
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Nothing until a DataSet is assigned, so any read before assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' An array of VB Collection objects with no bounds given: the array itself is Nothing until it
    ''' is ReDim'd, and each Collection inside it is 1-based.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' Starts as False on every request unless it is set during that request.
    ''' </summary>
    Dim IsChildPage As Boolean

#End Region

End Class
