' Code-behind for an ASP.NET page that holds typed references to the page's controls, plus helper
' objects and state fields shared by whatever page code uses them. ASP.NET fills each control
' field from the control with the same ID in the markup, so renaming a field without renaming its
' ID leaves it Nothing. The helper objects are built by field initializers whenever the page class
' is instantiated, which happens once per request. The only code shown is a constructor that calls
' the base Page constructor and an empty InitializeComponent.
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI

Partial Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls with Handles clauses. Protected access
    ''' lets the class generated from the markup assign them.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These are custom text controls from the TTtext.FRW namespace, mixed in among standard
    ''' Labels, TextBoxes and DropDownLists, so their members differ from those of TextBox.
    ''' </summary>
    Protected WithEvents TXTEncshLev As TTtext.FRW.TTtext
    Protected WithEvents TXTLeaveID As TTtext.FRW.TTtext
    Protected WithEvents TXTLFCDays As TTtext.FRW.TTtext
    Protected WithEvents TXTNoDays As TTtext.FRW.TTtext
    Protected WithEvents TXTNoInYrs As TTtext.FRW.TTtext
    Protected WithEvents TXTRemarks As TTtext.FRW.TTtext
    Protected WithEvents TXTUnavailLev As TTtext.FRW.TTtext
    Protected WithEvents VGRDLevGrd As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDAppliDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDEncshDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDFrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLFCDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSancDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSLCrdtDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSLCrdtEndDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_Leave As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Fields come in sets that share a base name and differ by prefix, such as LTXTBranchID,
    ''' TXTBranchID, TTFTXTBranchID, DTXTBranchID and VTXTBranchID. A rename must keep every member
    ''' of a set matched to its markup ID.
    ''' </summary>
    Protected WithEvents LTXTBranchID As System.Web.UI.WebControls.Label
    Protected WithEvents TXTBranchID As TTtext.FRW.TTtext
    Protected WithEvents TTFTXTBranchID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTBranchID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTBranchID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents TXTEmpNo As TTtext.FRW.TTtext
    Protected WithEvents TTFTXTEmpNo As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTEmpNo As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTLeaveID As System.Web.UI.WebControls.Label
    Protected WithEvents TxtSancBy As TTtext.FRW.TTtext
    Protected WithEvents TTFTxtSancBy As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTxtSancBy As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSancBy As System.Web.UI.WebControls.Label
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents LCBOPrefix As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOSufix As System.Web.UI.WebControls.Label
    Protected WithEvents CBOPrefix As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSufix As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LTXTInterday As System.Web.UI.WebControls.Label
    Protected WithEvents TXTInterday As TTtext.FRW.TTtext
    Protected WithEvents LTTDPrefixDt_TEXT As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These date controls come from the TTDateWeb.TTControl namespace. Each one is paired with a
    ''' _TEXT Label.
    ''' </summary>
    Protected WithEvents TTDPrefixDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDPrefixDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDSufixDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDSufixDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDSufixDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents HdnFrcdays As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTHoldayDt As System.Web.UI.WebControls.Label
    Protected WithEvents TXTHoldayDt As TTtext.FRW.TTtext
    Protected WithEvents LCBOLevTyp As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOLevTyp As System.Web.UI.WebControls.Label
    Protected WithEvents CBOLevTyp As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LTTDBalDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDBalDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDBalDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LCBOPayTyp As System.Web.UI.WebControls.Label
    Protected WithEvents CBOPayTyp As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LBLFrcDays As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTBalnDays As System.Web.UI.WebControls.Label
    Protected WithEvents TXTBalnDays As TTtext.FRW.TTtext
    Protected WithEvents VTXTNoDays As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBalnDays As System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' This must stay declared above StrSeperator. VB runs field initializers in declaration order,
    ''' and StrSeperator's initializer calls FnGetDelimiter on this object.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is fetched once per page instance, so every use within a request sees the same
    ''' value.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' This starts as an empty DataSet, unlike dsFlds, which stays Nothing until assigned.
    ''' </summary>
    Dim dsXML As DataSet = New DataSet
    ''' <summary>
    ''' The error message starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Both names are typed String by the shared As clause and start as Nothing.
    ''' </summary>
    Dim StrXmlCaption, StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' This is declared as an unsized array of Collection and stays Nothing until code dimensions
    ''' it.
    ''' </summary>
    Dim ColnEntVar() As Microsoft.VisualBasic.Collection
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_EmpLeave
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    ''' <summary>
    ''' This defaults to False and is not set anywhere in the code shown.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The two page file names are plain strings, so renaming either .aspx file requires updating
    ''' them here.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_EmpLeave_View.aspx"
    Dim StrAddPageName As String = "UL_EmpLeave_Add.aspx"

    ''' <summary>
    ''' VB runs all the field initializers above right after MyBase.New returns, so every New helper
    ''' object exists before any page event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
