' Runs the page lifecycle for an ASP.NET data-entry screen. Page_Load checks the login and menu
' access, then restores the entity column storage and the fields DataSet. It builds caption XML
' and a schema on the first request and caches them in ViewState. It also handles parent or child
' navigation set through one-shot Session keys, and saves the state back at the end. A skip flag
' set in Page_Load stops RaisePostBackEvent from running button handlers. PreRender registers the
' client startup scripts, and the hidden-button handlers dispatch toolbar, custom and GHU actions.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Xml
Imports System.Web.UI.Control
Imports System.Web.UI
Imports System.Threading
Imports System.Web
Imports System.Web.HttpRequest
Imports System.Web.HttpResponse
Imports System.Web.HttpApplicationState
Imports System.Web.HttpApplication
Imports System.Web.HttpServerUtility
Imports TTDateWeb
Imports System.Data.SqlClient
Imports System.Object
Imports TTTranDate = TTDateWeb.clsDate
Imports System.Convert
Imports System.Math
Imports System.Web.HttpSessionState
Imports System.Web.Services.WebService
Imports WELNONOFRW

Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Server controls bound to the page markup; WithEvents lets Handles clauses in this class
    ''' attach to their events.
    ''' </summary>
    Protected WithEvents TXTFY6 As Global.TTtext.FRW.TTtext
    Protected WithEvents GRDDSADet1 As Grid
    Protected WithEvents LTXTConstCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTConstCode As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTProof As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTProof As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFatherName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTState As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPincode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTResidential As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMobile As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmail As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBank As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBranch As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctno As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFatherName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAddproofid As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTState As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPincode As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMobile As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTFax As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTEmail As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTBank As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBranch As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctno As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTGSTNO As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTConstCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBOResidential As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTypeofvechi As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTDSApplic As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOGSTApplic As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDBuilder As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTResid As Global.System.Web.UI.WebControls.CheckBox

    ''' <summary>
    ''' Calls InitializeComponent at Init. On any exception it publishes the error, stores a
    ''' readable message in Session("TTErrMsg") and redirects to the shared error page, and every
    ''' handler below uses the same pattern.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'Put user code to initialize the page here
        Try
            InitializeComponent()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Page Session Timeout Javascript
            Dim StrTOscript As String
            Dim StrRtnMsgArr() As String
            ' Session.Timeout is in minutes, so it is converted to milliseconds. For example, 20
            ' minutes gives 20*60*1000 = 1,200,000, so the browser calls FnSessionEnded when the
            ' server session would expire.
            StrTOscript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrTOscript)

            Dim StrScript As String

            ' With no user id in the session, a client script sends the browser to the login page.
            ' The skip flag stops any button handler from running, and the early exit also skips
            ' the state save at the end of this method.
            If Session("evUsrId") = "" Then
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</" + "SCRIPT>"
                RegisterStartupScript("Login", StrScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'Begining of Screen Display & User Interaction Logic

            If Not IsPostBack Then
                'Refers whether or not page is postback has been clicked
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postbacks the child-page status is read back from ViewState rather than
                ' worked out again.
                IsChildPage = CBool(Me.ViewState("IsChildPage"))
            End If
            Session("UNQID") = Session.SessionID
            ' Element 0 of the result is "-1" when the menu is valid for this user, branch and job
            ' role; otherwise element 1 holds the message to show. Segment 1 of the hidden
            ' query-string value is passed as the page identifier.
            StrRtnMsgArr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Not StrRtnMsgArr(0) = "-1" Then
                ' The first failed check marks IsFromPostBack, shows the message page with "PB"
                ' and blocks button events. A later request that still fails calls ProcBtnUp
                ' instead. Both paths exit before the state is saved.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrRtnMsgArr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If

            ' The screen type is handed over once through Session. It is copied into ViewState and
            ' the hidden field, then cleared so a later page does not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            ' Entity columns must be loaded before FnRtnColValue reads evOprtnTag below.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                'Initialise global DataSet dsflds respective of Stage
                'Fields Dataset is not initialised in Entry & Confirm stage
                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                ' Caption XML is built, filled with entity column values, given to objOMan and
                ' cached in ViewState. Postbacks then reuse it without rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim dXmlDoc As New XmlDocument
                'Load XSd from String to Xml Document
                dXmlDoc.LoadXml(StrXmlCaption)
                '~~~3.Assign values from Entity Columns to Caption file
                ProcAsgnValToCaptn(dXmlDoc)
                'Assign the Updated Captions to StrXmlCaption
                StrXmlCaption = dXmlDoc.InnerXml
                'Initialise Caption with values
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The fields DataSet schema is cached the same way, so later requests can restore
                ' it from ViewState.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                'Insert Audittrial Parameters
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                ' The vehicle-type combo is filled only on the first request.
                FnFillcombo(CBOTypeofvechi, "Typeofvec") 'Comboname and Combo Element Id 

                ' Valid dates are reformatted to Global_asax.DateFormat; text that is not a date
                ' is left as it is.
                If IsDate(TTDJoinDate.Text) Then TTDJoinDate.Text = Format(CDate(TTDJoinDate.Text), Global_asax.DateFormat)
                If IsDate(TTDTxnDate.Text) Then TTDTxnDate.Text = Format(CDate(TTDTxnDate.Text), Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is removed before it is acted on, so each trigger runs once.
                If Not (Session("BtnTriggered") Is Nothing) Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Dim PrntAXN As String
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent's toolbar action is stored under a key prefixed with segment
                        ' 2 of the hidden value. If it is empty the method exits, which also skips
                        ' the state save at the end.
                        PrntAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If PrntAXN = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", PrntAXN, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent-keyed DataSet is held in Session("Dsflds") while the task and
                        ' toolbar action run. It is then moved back into dsFlds, removed from
                        ' Session and shown again.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                ' Outside view mode, a child page shows BtnParent and rebuilds its DataSet from
                ' session variables. A top-level page shows BtnClose and cancels when the toolbar
                ' value is "Z" or empty.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    Dim objResult
                    objResult = FnPageInitFuncs()
                    ' Any result other than "-1" from the init functions shows the message page
                    ' for the current operation and stops loading.
                    If objResult <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    'Buffering Screen Toolbar Mode
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ' The task group active after the first load is kept as the default for later
                    ' requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                ' On postback the schema and captions come from ViewState, and entity columns and
                ' fields from storage and Session.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                'Initialise Caption with values
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Saves entity columns and fields for the next request; every early Exit Sub above
            ' skips this.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load runs before RaisePostBackEvent in the ASP.NET lifecycle. Setting this flag there
    ''' drops the control's postback event for that request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        'Anything that is related to Page & control's property (Font-Bold, visible, etc) should be place in this event.

        'IAF Script should be placed in this event
        'Begining of Page PreRender Event (IAF)
        Dim StrScript As String
        Dim StrParentPage As String
        Try
            ' Segment 2 of the hidden value is the prefix used for the parent's Session keys.
            StrParentPage = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' On the first request the parent's toolbar action and CALLED entries are cleared
                ' after Page_Load has already read them.
                If Not Session(StrParentPage & "PrntTlBarAXN") Is Nothing Then Session.Remove(StrParentPage & "PrntTlBarAXN")
                If Not Session(StrParentPage & "CALLED") Is Nothing Then Session.Remove(StrParentPage & "CALLED")
            End If
            ' FnExecuteTask(True) runs only if its startup script has not yet been registered
            ' during this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            '(IAF)
            'Calling Startup Method in Page Pre Render to load OM Tasks
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)

            'Marks End in IAF
            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            ' Registered last so the client is told processing has ended after the other startup
            ' scripts.
            RegisterStartupScript("OnProcessEnd", StrScript)

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Dispatches the trimmed toolbar value; False marks this as a user click and not a
            ' replayed parent action.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objOMRes As Object, StrScript As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' A result of "-1" means the event succeeded. Otherwise the event is recorded in
            ' ViewState, the message page for the toolbar action is shown and the task group is
            ' read again from dsFlds.
            objOMRes = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objOMRes <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                ' On success the controls are refreshed from the DataSet and session values are
                ' copied from the OM. Any non-empty evOMSplValue is emitted as a startup script.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    StrScript = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrScript)
                End If
            End If

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" in HdnErrMsgvalue resets both the current and previous toolbar values
            ' to "Z" and restores the earlier toolbar state. Any other value runs the GHU toolbar
            ' action for the trimmed toolbar value.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
