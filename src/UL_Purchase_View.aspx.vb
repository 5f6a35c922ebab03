' Declares the typed server-side references to an ASP.NET page's controls, with no logic of its
' own. The hidden inputs carry string state between browser and server on each postback, and the
' table cells and labels display text. The text boxes, the drop-down list and the HtmlInputButton
' fields make up the input area. Every field is declared WithEvents, so handler methods can attach
' to these controls through Handles clauses.
Imports TTUTLWEB
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TBWebUtilitiesFunImpl
Imports TTUTLCOR
Imports TTDateWeb
Imports TTTextWeb
Imports CBTextWeb
Imports CBNumWeb
Imports System.Web.Services
Imports DAL_CustInfo
Imports TTDataAccess
Imports OM_CustInfo
Imports System.Web.HttpContext

Partial Class UL_Purchase_View
    Inherits System.Web.UI.Page


    '<<%END-OF-MANUAL-CODE%>>
    '<<START-OF-AUTO_GENERATED_CODE-DO_NOT_EDIT>>

    Protected WithEvents btnToolHidden As HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Each HtmlInputHidden field is hidden from the user, but its Value is posted back with the
    ''' form and can be read or set on the server on every round trip.
    ''' </summary>
    Protected WithEvents ToolTxt As HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' A Label's Text is set by server code and rendered as HTML; unlike the hidden inputs, it
    ''' posts no value back.
    ''' </summary>
    Protected WithEvents LBLCmpName As Label
    ''' <summary>
    ''' An HtmlTableCell field is only bound when the markup has a cell with a matching id and
    ''' runat="server"; otherwise the field stays Nothing and any access to it throws.
    ''' </summary>
    Protected WithEvents tdMenuPath As HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As HtmlControls.HtmlTableCell
    ''' <summary>
    ''' sbProcess is a Label rather than an HtmlTableCell, so its content is set through Text
    ''' instead of InnerText or InnerHtml.
    ''' </summary>
    Protected WithEvents sbProcess As Label
    Protected WithEvents HdnStrTag As HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDynTlBrChange As HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' After a postback, the selection in a DropDownList can only be read through SelectedValue or
    ''' SelectedIndex if its items were loaded before the read.
    ''' </summary>
    Protected WithEvents CBOAssetType As DropDownList
    ''' <summary>
    ''' These are standard TextBox controls, and their Text survives postbacks through the posted
    ''' form data.
    ''' </summary>
    Protected WithEvents DTXTAccountID As TextBox
    Protected WithEvents DTXTBrID As TextBox
    Protected WithEvents DTXTPrdID As TextBox
    Protected WithEvents DTXTSellerCode As TextBox
    Protected WithEvents HDNOprBrID As HtmlControls.HtmlInputHidden
    Protected WithEvents LCBOAssetType As Label
    Protected WithEvents LMULSplRmk1 As Label
    Protected WithEvents LMULSplRmk2 As Label
    Protected WithEvents LTXTAccountID As Label
    Protected WithEvents LTXTAssetDesc As Label
    Protected WithEvents LTXTBrID As Label
    Protected WithEvents LTXTClosureDate As Label
    Protected WithEvents LTXTClosureMode As Label
    Protected WithEvents LTXTDateOfInstall As Label
    Protected WithEvents LTXTDateOfPurchase As Label
    Protected WithEvents LTXTGuranteeExpDate As Label
    Protected WithEvents LTXTGuranteePeriod As Label
    Protected WithEvents LTXTInvoiceNo As Label
    Protected WithEvents LTXTPrdID As Label
    Protected WithEvents LTXTPriceForQty As Label
    Protected WithEvents LTXTProvForDepre As Label
    Protected WithEvents LTXTQty As Label
    Protected WithEvents LTXTSellerCode As Label
    Protected WithEvents LTXTServiceProvider As Label
    Protected WithEvents LTXTTotalPrice As Label
    Protected WithEvents MULSplRmk1 As TextBox
    Protected WithEvents MULSplRmk2 As TextBox
    ''' <summary>
    ''' Clicks on these HtmlInputButton controls reach the server through their ServerClick event,
    ''' if they are bound and a handler is attached.
    ''' </summary>
    Protected WithEvents TTFTXTAccountID As HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID As HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These fields use the TTtext.FRW.TTtext control type instead of TextBox, so the members
    ''' available on them come from that library.
    ''' </summary>
    Protected WithEvents TXTAccountID As TTtext.FRW.TTtext
    Protected WithEvents TXTAssetDesc As TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTClosureDate As TTtext.FRW.TTtext
    Protected WithEvents TXTClosureMode As TTtext.FRW.TTtext
    Protected WithEvents TXTDateOfInstall As TTtext.FRW.TTtext
    Protected WithEvents TXTDateOfPurchase As TTtext.FRW.TTtext
    Protected WithEvents TXTGuranteeExpDate As TTtext.FRW.TTtext
    Protected WithEvents TXTGuranteePeriod As TTtext.FRW.TTtext
    Protected WithEvents TXTInvoiceNo As TTtext.FRW.TTtext
    Protected WithEvents TXTPrdID As TTtext.FRW.TTtext
    Protected WithEvents TXTPriceForQty As TTtext.FRW.TTtext
    Protected WithEvents TXTProvForDepre As TTtext.FRW.TTtext
    Protected WithEvents TXTQty As TTtext.FRW.TTtext
    Protected WithEvents TXTSellerCode As TTtext.FRW.TTtext
    Protected WithEvents TXTServiceProvider As TTtext.FRW.TTtext
    Protected WithEvents TXTTotalPrice As TTtext.FRW.TTtext
    ''' <summary>
    ''' These are plain Label fields, filled on the server and rendered as read-only text.
    ''' </summary>
    Protected WithEvents VCBOAssetType As Label
    Protected WithEvents VTXTAccountID As Label
    Protected WithEvents VTXTAssetDesc As Label

    '<<%END-OF-AUTO_GENERATED_CODE%>>


End Class
