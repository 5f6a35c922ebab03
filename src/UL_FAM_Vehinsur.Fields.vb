' Declares the shared state for this page class: helper objects built once per page instance, a
' delimiter fetched during construction, an empty error-message fragment, and child-menu page
' names.
Imports System
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.UI.WebControls
Imports System.Web.Script.Serialization
Imports WELNONOFRW


Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The field initializers below run inside this constructor, in declaration order.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' objUIFunctions must stay declared above this line, or FnGetDelimiter would be called on
    ''' Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim strValues As String
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_FAMVechinsur
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New FRW.TTDeveloper.StrManip

#Region "ChildMenuStuff"
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open and add targets both name this same page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_FAM_Vehinsur.aspx"
    Dim StrAddPageName As String = "UL_FAM_Vehinsur.aspx"

#End Region

End Class
