' Declares the page-level state for an ASP.NET page: helper and data-access objects, an
' audit-trail object, XML and error-message strings, and the names of the related view and add
' pages. It declares fields only, with no methods or event handlers.
Imports System.Data
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTCustomException
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports System.Xml
Imports TTtext.FRW
Imports TTDateWeb.TTControl
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets handlers in this class attach to these buttons with Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Page Level Declaration"
    Dim objUIFunctions As New clsUIFunctions()
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the call fails with a null reference.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so it is well-formed XML even when it holds no message.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    'Command Object/s to be used in this Page Directly
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_Loans.OM_DSAgentCreation

#End Region

    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    '*************Code for Iframe******************
    Dim StrOpenPageName As String = "UL_DSAgentCreation_View.aspx"
    ''' <summary>
    ''' Matches this page's own file name, while StrOpenPageName names the matching view page.
    ''' </summary>
    Dim StrAddPageName As String = "UL_DSAgentCreation_Add.aspx"


End Class
