' Declares the state of a web page class and its references to controls in the page markup.
' Helpers marked New are built once per page instance, and the first one is used at once to fill
' the separator field. Every other field starts at its default. ASP.NET fills the WithEvents
' control fields from the markup before page events run.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web
Imports System.Web.Mail
Imports System.IO.FileStream
Imports System.Web.HttpServerUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Configuration.ConfigurationSettings
Imports System.Web.UI.ScriptManager
Imports System.Web.UI.UpdatePanel
Imports System.Web.UI.UpdatePanelUpdateMode
Imports Microsoft.VisualBasic
Imports TTDateWeb.TTControl
Imports WELNONO.clsUIFunctions
Imports TTtext.FRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.Application
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTAudittrailRevamp
Imports WELNONO.Audittailrevamp

Partial Class UL_PayMaster_Add
    Inherits System.Web.UI.Page


    Dim objUIFunctions As New WELNONO.clsUIFunctions
    ''' <summary>
    ''' VB runs field initializers in declaration order, so objUIFunctions must stay above this
    ''' line. If it were moved below, this call would be made on Nothing and the page would fail to
    ''' construct. The call runs again for every page instance, that is, on every request and
    ''' postback.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    ''' <summary>
    ''' A new page instance is built for each request, so a value set in any of these fields is lost
    ''' on postback. To survive, it must also be kept in a hidden field, view state or session.
    ''' </summary>
    Dim strlang As String
    Dim dsXML As DataSet
    'translation
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' These have no initializers, so they start as False or Nothing and must be set before they
    ''' are read.
    ''' </summary>
    Dim blnAllowOverride As Boolean
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet


    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity

    ''' <summary>
    ''' Unlike the helpers around it, this one has no New. It stays Nothing until assigned, and any
    ''' call through it before then throws a NullReferenceException.
    ''' </summary>
    Dim ObjWELNONO As DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array has no size, so it is Nothing until an array is assigned to it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String 'Add,modify,query

    Dim objOMan As New OM_CustInfo.OM_PayMst

    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean
    Dim StrOpenPageName As String
    ''' <summary>
    ''' Holds this page's own file name as a plain string, so it must be changed if the .aspx file
    ''' is renamed.
    ''' </summary>
    Dim StrAddPageName As String = "UL_PayMaster_Add.aspx"

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' ASP.NET binds each control field to the markup control whose ID matches the field name. A
    ''' field renamed without its markup ID stays Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml


    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label



    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The values of these hidden inputs go to the server with each post and come back to the
    ''' browser with the response.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton

    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText

    Protected WithEvents TXTEmpNo As TTtext.FRW.TTtext
    Protected WithEvents TXTScaleID As TTtext.FRW.TTtext
    Protected WithEvents VTTDEndDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDStrDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDValueDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBranchID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AllowanceDetails As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Server-side references to div elements, so their contents or visibility can be set from
    ''' code.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DTTCBsic As System.Web.UI.WebControls.TextBox
    Protected WithEvents TTDGISValueDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDVPFValueDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDRDvalueDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDGISValueDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDVPFValueDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDRDvalueDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTCBsic As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTScaleID As System.Web.UI.WebControls.Label
#End Region

End Class
