' Declares the controls and page-level state for an ASP.NET Web Forms page that adds share
' purchases. Each request gets a new page instance, so every helper object created with New below
' is built again per request. Field initializers run in declaration order after the base
' constructor. The view page and this add page are named as string fields.
Imports System.Data
Imports System.Xml
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.OM_CustInfo
Imports WELNONO.ClientManagement
Imports WELNONO.General
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.DAL_WELNONO

Partial Public Class UL_SharePurchase_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Protected WithEvents fields whose names match control IDs in the markup get the parsed
    ''' control instances, and WithEvents lets handlers attach to them through Handles clauses.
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
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VTXTCertNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistFrom As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistTo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTOprID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HDNQryVUAcronym As System.Web.UI.HtmlControls.HtmlInputHidden

    Private designerPlaceholderDeclaration As System.Object

    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler      'Object of Class ErrorHandler for Error Handling
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip           'Object of Class for String Manipulation
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer calls objUIFunctions, so it must stay below that field's declaration; moved
    ''' above it, objUIFunctions would still be Nothing and page construction would throw a
    ''' NullReferenceException.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so code that reads it before any error is recorded still
    ''' gets well-formed XML.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial     ' Object of the Class Audit Trail
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage     'Objecf of Class clsXmlMessage for Message Creation
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until one is assigned, and indexing it
    ''' before then throws.
    ''' </summary>
    Dim ColnEntVar() As Microsoft.VisualBasic.Collection
    Private StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_CUSInstLdgr
    Private IsChildPage As Boolean

    Dim blnHasChildPage As Boolean = False
    Private StrOpenPageName As String = "UL_SharePurchase_View.aspx"
    Private StrAddPageName As String = "UL_SharePurchase_Add.aspx"

    ''' <summary>
    ''' Only calls the base Page constructor; Visual Basic runs the field initializers right after
    ''' that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
