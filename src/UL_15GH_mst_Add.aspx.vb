' Declares the server controls and shared helper objects of an ASP.NET page class whose only shown
' method is a constructor that calls the base Page constructor. The field initializers run while
' each instance is built, so every helper object and the delimiter in StrSeperator exist before
' any page event runs.
Imports WELNONO.WELNONO
Imports WELNONO.OM_Payout
Imports System.Resources
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web
Imports System.Web.HttpRequest
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.SAM
Imports OM_CustInfo
Imports DAL_CustInfo
Imports DAL_CustInfo.clsDBFunctions
Imports WELNONOFRW.FRW.TTSOAP
Imports System.Web.HttpUtility
Imports WELNONO.OM_Loans


Partial Public Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page
#Region "Private variables"
    ''' <summary>
    ''' These fields are Protected and WithEvents so that markup controls with matching IDs bind to
    ''' them and their events can be handled with Handles clauses.
    ''' </summary>
    Protected WithEvents TXTFre As TTtext.FRW.TTtext
    Protected WithEvents TXTEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTTDSSECTION As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTELIPERC As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTELIGOV As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPERC As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTREGNO As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTImage As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTBank As TTtext.FRW.TTtext
    Protected WithEvents TXTBranch As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctno As TTtext.FRW.TTtext
    Protected WithEvents VTXTConstCode As System.Web.UI.WebControls.Label
    Protected WithEvents CBOEligible As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOActype As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' The page uses two groups of three dropdowns, one starting with TTDS and one with TTDE, to
    ''' split date values into separate day, month and year selections.
    ''' </summary>
    Protected WithEvents TTDSday As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDSMonth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDSYear As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDEday As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDEmonth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDEyear As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDCycle As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTDSSECTION As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOResidential As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTGlHeadID As System.Web.UI.WebControls.TextBox
#End Region

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' This field must stay above StrSeperator, because initializers run in declaration order and
    ''' StrSeperator calls into it; swapping them would leave it Nothing and throw while the page is
    ''' constructed.
    ''' </summary>
    Private objUIFunctions As clsUIFunctions = New clsUIFunctions
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
#Region "variables"

    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False

    Private StrXmlCaption As String
    Private StrDetXmlSchema As String

    Private dsFlds As DataSet

    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New ClsSecurity
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO

    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage

    Private objOMan As New OM_Loans.OM_Nach_mst_Add

    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private blnHasChildPage As Boolean = False

    ''' <summary>
    ''' Both page names hold the same page, so opening and adding point to this one page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_15GH_mst_Add.aspx"
    Private StrAddPageName As String = "UL_15GH_mst_Add.aspx"

#End Region

    ''' <summary>
    ''' Only the base constructor is called here; the field initializers above run as part of
    ''' construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
