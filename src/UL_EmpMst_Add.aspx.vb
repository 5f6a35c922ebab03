' Declares the server-side state of an ASP.NET page: typed fields for the buttons, hidden inputs,
' labels, table cells, XML controls and drop-down lists in its markup, plus private per-request
' fields for language, messages, XML text, a DataSet and a Collection array. No logic runs here.
' These fields only give server code typed access to controls that the page framework fills in
' before Load. A new page instance, with fresh fields, serves each request, so values that must
' survive a round trip travel through the hidden inputs and the controls' own posted state.
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports TTDateWeb.TTControl
Imports System.Web.UI
Imports System.Xml
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTUtility
Imports WELNONO.DAL_CustInfo
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web
Imports System.Web.Services
Imports System.Configuration.ConfigurationManager

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET fills each Protected WithEvents field with the markup control whose ID matches the
    ''' field name exactly. If one side is renamed without the other, the field stays Nothing and
    ''' any use of it throws. The field type must also accept the markup control's type, or the page
    ''' fails to parse. WithEvents is what lets methods attach to these controls with Handles
    ''' clauses. The Global prefix resolves each type from the root namespace, so a same-named type
    ''' inside WELNONO cannot take its place.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These HtmlInputButton fields are reached in code through their ServerClick event, which is
    ''' raised when the browser posts back through that button.
    ''' </summary>
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' An Xml control renders an XML document, optionally transformed by an XSLT, at render time,
    ''' so its output reflects whatever document and transform are set on it before rendering.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Value of each hidden input goes out with the form and comes back on postback. Client
    ''' script can change it between requests, so what the server reads may differ from what it last
    ''' wrote.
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
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These HtmlTableCell fields reach td elements marked runat=server. Text set through InnerText
    ''' is HTML-encoded, while InnerHtml is written as given.
    ''' </summary>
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
    ''' <summary>
    ''' sbProcess is a Label, unlike the table cells around it, so it is set through Text rather
    ''' than InnerText.
    ''' </summary>
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ADDEmpResadd As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDGrdFamily As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDGrdLang As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDGrdQulification As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' DropDownList items persist across postbacks through view state. Rebinding a list on every
    ''' request, instead of only when IsPostBack is False, discards the user's posted selection.
    ''' </summary>
    Protected WithEvents CBOBnkGen As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOBnkSplCat As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOEmpBld As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOEmpCast As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOEmpDesig As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOEmpRelign As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOEmpSex As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOEmpType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOFamIsEmp As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOFamRelation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOFamSex As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOFamSpouse As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOFamWheTrans As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIsProf As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIsTech As Global.System.Web.UI.WebControls.DropDownList

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#Region "Page Constants"
    ''' <summary>
    ''' Fields declared with Dim at class level are Private. They start as Nothing on every request
    ''' because each request gets a new page instance.
    ''' </summary>
    Dim strlang As String

    ''' <summary>
    ''' StrRtnErrMsg and StrXmlCaption hold nothing across postbacks, so any message needed on the
    ''' next request has to be written to a control before the response ends.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String

    ''' <summary>
    ''' StrDetXmlSchema is Nothing until assigned, and string concatenation with it treats Nothing
    ''' as an empty string.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds is Nothing until a DataSet is assigned, so reading its Tables before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet 'This dataset will have manipulated data fetched from XML'

#End Region

#Region "Declarations"
    ''' <summary>
    ''' ColnEntVar is an array of Visual Basic Collection objects and stays Nothing until ReDim
    ''' sizes it. Each Collection inside is indexed from 1, not 0.
    ''' </summary>
    Dim ColnEntVar() As Collection
#End Region

    ''' <summary>
    ''' StrScrType and ActionTag are plain per-request strings. Any value meant to outlive the
    ''' request must be copied to a hidden input such as HdnScrType or HdnStrTag.
    ''' </summary>
    Dim StrScrType As String
    ''' <summary>
    ''' IsChildPage defaults to False on each request until code sets it.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String

#Region "Class Objects"
#End Region

End Class
