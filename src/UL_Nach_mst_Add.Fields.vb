' Declares the state shared across this partial page class: helper objects for UI delimiters,
' security, XML messages, error handling and the audit trail, plus strings and flags for error,
' hot-field, validation and page-navigation values. All of it is created per page instance by
' field initializers, so each request gets fresh objects. The constructor and InitializeComponent
' add no behavior.
#Region " Namespace Imports "

Imports System.Xml
Imports System.Object
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.Page

Imports System

Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTDeveloper.StrManip
Imports WELNONO.DAL_CustInfo.clsCustInfo

Imports WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
Imports WELNONOFRW.FRW.TTCatchUpMaker.clsCatchUpMaker
Imports WELNONOFRW.FRW.TTDateConversions.clsTTDateConversion
Imports WELNONOFRW.FRW.TTSecurityConfig.clsTTSecurityConfig
Imports WELNONOFRW.FRW.TTProcGetAmt
Imports WELNONOFRW.FRW.TTTokenDB
Imports WELNONOFRW.FRW.TTUserDetails
Imports WELNONOFRW.FRW.TTAuditTrail.clsTTAuditTrail
Imports WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
Imports WELNONOFRW.FRW.TTMessageOutput
Imports WELNONOFRW.FRW.TTMessageWeb.clsXMLMessage
Imports WELNONOFRW.FRW.TTXML

Imports WELNONOFRW.FRW.TTDateWeb.TTDateConversion
Imports WELNONOFRW.FRW.TTDateWeb.TTDateControls
Imports WELNONOFRW.FRW.TTints
Imports WELNONOFRW.FRW.TTForms
Imports WELNONOFRW.FRW.TTtext
Imports WELNONOFRW.FRW.TTWebControls.UI.WebControls
Imports WELNONOFRW.FRW.TTDataAccess
Imports OM_CustInfo
Imports System.Web
Imports WELNONOFRW.FRW.TTList

Imports WELNONO.OM_Loans
#End Region

Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

#Region "Controls"

#End Region

#Region "Variable"

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' VB runs field initializers in declaration order, so objUIFunctions must stay declared above
    ''' this line or the call fails on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim StrDelMsg As String
    Dim StrHotField As String
    Dim StrHotFieldValues As String
    Dim IntErrCode As Integer

    Dim dsXML As New DataSet
    Protected strCheckName, StrDBFkeys, StrDataControlsXml As String
    Dim StrActivationFrom As String
    Dim StrUserBrCode As String
    Protected strRsltForm3 As String
    Protected strValidationFlag As String

    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than Nothing, so string work on it is valid before
    ''' any error is recorded.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"

    Dim StrScreenId As String
    Dim intErrCount As Integer

    Dim blnAllowOverride As Boolean = False

    Dim StrAuditTrail As String
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial

#End Region

#Region "object Declarations"

    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_Nach_mst_Add
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip


    ''' <summary>
    ''' These fields are Protected so the generated page class built from the markup can read them.
    ''' </summary>
    Protected blnHasChildPage As Boolean = False
    Protected StrOpenPageName As String = "UL_Nach_mst_Add.aspx"
    Protected StrAddPageName As String = "UL_Nach_mst_Add.aspx"

#End Region

    ''' <summary>
    ''' The field initializers above run within this constructor, after the Page base constructor
    ''' and before this empty body.
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Page Explicit Events"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

End Class
