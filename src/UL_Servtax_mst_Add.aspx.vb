' Code-behind page class that declares its server controls and creates, for each page instance,
' the helper, data, audit, security and messaging objects its handlers share; the constructor only
' defers to the base Page.
Imports System.Web.UI.WebControls
Imports System.Web
Imports System
Imports System.Diagnostics
Imports System.XML
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports WELNONO.utility
Imports System.Web.UI.Page

Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Protected WithEvents fields let ASP.NET bind them to same-named controls in the markup and
    ''' let handlers attach through Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VTXTConstCode As System.Web.UI.WebControls.Label
    Protected WithEvents CBOEligible As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOState As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTDSSECTION As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOResidential As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTGlHeadID As System.Web.UI.WebControls.TextBox

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Variable Declaration"
    '------------------------------------------------------------------------
    'Object Declaration for User Defined Classes
    '------------------------------------------------------------------------

    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Relies on objUIFunctions already existing, because field initializers run in textual order;
    ''' placing this line above it would call through Nothing.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    Private objOMan As New WELNONO.OM_Loans.OM_Servtax_mst_Add
    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields hold the same file name, so either one points back to this page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_Servtax_mst_Add.aspx"
    Private StrAddPageName As String = "UL_Servtax_mst_Add.aspx"
#End Region

    ''' <summary>
    ''' The field initializers above run right after MyBase.New returns, so every helper object
    ''' exists before any page event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
