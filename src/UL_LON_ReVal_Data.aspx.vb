' Declares the LON ReVal data page class with only its instance fields: error, string, UI, audit,
' security, XML and data-access helpers, plus an error message buffer and child-page settings, all
' created afresh for each page instance.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data
Imports System.io

Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTTextBox
Imports WELNONOFRW.FRW.TTDropDownList
Imports WELNONOFRW.FRW.TTConstants
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage

Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo


Imports TTDateWeb.TTControl

Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Field initializers run before this constructor body, in the order they are declared.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "GLOBAL DECLARATION"
#Region "Variable declaration"
    Dim objErr As New ErrorHandler                                      'Error Handler clas object
    Dim objTdll As New StrManip                                         'String Manipulation class object
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Depends on objUIFunctions being declared above it; moved earlier, this initializer would
    ''' call a method on Nothing and the page would fail to construct.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim dsXML As New DataSet                                            'To store XML content
    ''' <summary>
    ''' Starts as an empty ERRMSG root element, so messages can be placed inside it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"                       'To store XML Error based on Mandatory, Lookupvalidate and DBVAlidation code
    Dim blnAllowOverride As Boolean = False                             'If AllowOverride ="True" in Xml then "True" otherwise "False"

    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage


    Dim objOMan As New OM_LON_ReVal
    Dim objDAL As New DAL_LON_ReVal

    ''String variables for Adding childPage
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open and add targets name the same page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LON_ReVal.aspx"
    Dim StrAddPageName As String = "UL_LON_ReVal.aspx"
#End Region

#End Region

End Class
