' Declares this page class's server controls bound from the markup, plus the page-level helper
' objects and default settings, all created anew with each page instance, since ASP.NET builds a
' fresh page object for every request.
Imports System.Web.UI

Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web

Imports System.Web.Services.Protocols
Imports TTtext.FRW
Imports WELNONO.OM_Loans
Imports WELNONO.DAL.DAL_WELNONO
Imports TTDateWeb.TTControl
Imports WELNONOFRW.FRW

Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' WithEvents fields are matched to markup controls by id, so renaming one requires renaming
    ''' the control's id in the markup.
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

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Only chains to the base page; the field initializers below run right after MyBase.New, in
    ''' declaration order.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "              Page Level Variables/Objects                 "

    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Depends on objUIFunctions above already being constructed; moving this line above it would
    ''' call FnGetDelimiter on Nothing and throw a NullReferenceException.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As DataSet = New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so the value is well-formed XML even before any message
    ''' is set.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Override stays disabled unless code later sets it to True.
    ''' </summary>
    Private blnAllowOverride As Boolean = False
    Private StrXmlCaption As String
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    Dim objOMan As New WELNONO.OM_Loans.OM_UL_ValuerCreation_Add
    Private ActionTag As String ''Release 54248 on 07/10/2013
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler()
    Private objTdll As New TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page names start as this same page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_ValuerCreation_Add.aspx"
    Dim StrAddPageName As String = "UL_ValuerCreation_Add.aspx"

#End Region

End Class
