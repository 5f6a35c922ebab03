' Declares the server-side fields of a web page: one protected field for each server control the
' page code reads or changes, plus a few private fields for state built during a request. Control
' fields are declared WithEvents so handlers can attach to their events with Handles clauses.
' ASP.NET assigns each field the control whose ID matches its name, so renaming a field without
' renaming the markup ID leaves it Nothing. Option Explicit On turns any undeclared variable into
' a compile error.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Imports OMIND = WELNONO.OM_CustInfo.OM_CustomerMaster
Imports ORIND = OM_CustInfo.OR_CustomerMaster
Imports DALIND = DAL_CustInfo.DAL_CustInfo


Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Xml

Imports WELNONOFRW.FRW.TTDeveloper.Encoder

Public Partial Class UL_CustomerMaster_View : Inherits System.Web.UI.Page
    ''' <summary>
    ''' An HtmlInputButton raises ServerClick on the server after a postback, and server code can
    ''' set Disabled or Visible on these fields before the page renders.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Each Xml control writes an XML document straight into the page output, optionally passing it
    ''' through an XSLT transform first.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs carry strings between browser script and the server. Whatever script writes
    ''' into them is posted back with the form and read through Value. Values set on the server are
    ''' rendered into the page and come back on the next postback.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Server-side table cells let code fill header and status-bar text through InnerText or
    ''' InnerHtml, and InnerHtml is written without HTML encoding.
    ''' </summary>
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden 'CURRENT HDU PK ID 
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden 'LAST VISITED URL
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ADDAddress As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDDescription As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDDetail As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A CheckBoxList's selection is read on postback by checking Selected on each item in Items.
    ''' </summary>
    Protected WithEvents CKLChargeId As System.Web.UI.WebControls.CheckBoxList
    ''' <summary>
    ''' TextBox text persists across postbacks through the posted form data and view state.
    ''' </summary>
    Protected WithEvents DTXTBrId As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBConstCode As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBConstituent As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBEmpId As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBIdShrtDescr As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBIntroducerID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents GRDDescription As WELNONO.Grid
    Protected WithEvents GRDDetail As WELNONO.Grid
    Protected WithEvents HDNAcctCharge As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAddressHdn As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAddressRdOnly As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAutoNum As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBusnsDate As System.Web.UI.HtmlControls.HtmlInputHidden

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#Region "Local Variables"

    ''' <summary>
    ''' Strings declared without an initializer start as Nothing, so calling a string method on one
    ''' before it is assigned throws NullReferenceException.
    ''' </summary>
    Private strlang As String

    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String


    'Declaring Variables rows for detail & main schema
    Private dsFlds As DataSet

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until ReDim gives it a size, and
    ''' indexing it earlier throws NullReferenceException. Each element is a VB Collection, whose
    ''' items are indexed from 1, while the array itself starts at 0.
    ''' </summary>
    Private ColnEntVar() As Collection

    'Common variables
    Private StrScrType As String

    ''' <summary>
    ''' ASP.NET creates a new page instance for every request, so this starts False each time, and
    ''' any code that relies on it must set it again on every request.
    ''' </summary>
    Private IsChildPage As Boolean

    'Common variables
#End Region

End Class
