' Runs the page lifecycle and server-side click handling for a screen that shows a purpose combo,
' file inputs and toolbar buttons. Page_Load checks the login and the menu rights, builds the
' dataset, caption XML and schema on first load and restores them from ViewState on postbacks,
' then writes the entity columns and dataset back to storage. A flag set in Page_Load makes the
' RaisePostBackEvent override drop control events once the request has been redirected or refused.
' PreRender clears per-screen session keys and registers the closing client scripts. Each page and
' click handler sends exceptions through one path: it publishes the exception, stores a message in
' session and redirects to the error page.
#Region "Imports"

Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports WELNONOFRW
Imports TTAuditTrail = WELNONOFRW.FRW.TTAuditTrail
#End Region

Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Protected WithEvents fields are bound by ASP.NET to the markup elements that have the same
    ''' ID, so renaming one needs the same change in the markup.
    ''' </summary>
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label

#End Region

#Region " Control Tag Declaration "
    ''' <summary>
    ''' Hidden inputs and buttons the page reads or raises events from; they must keep their markup
    ''' IDs for the binding to work.
    ''' </summary>
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNBtnGen As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CBOPurpose As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DCBOPurpose As System.Web.UI.WebControls.TextBox
    Protected WithEvents FILFilePath As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents VCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Fil_ECS1 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents BTNBtnSubmit As System.Web.UI.HtmlControls.HtmlInputButton
#End Region

#Region "Page Event"

    ''This event is raised after the page is initialize
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' A failure while wiring components sends the user to the shared error page instead of
        ' rendering a half-built page.
        Try
            InitializeComponent()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Builds the user-facing message from the VB Err object and the current language, and
            ' keeps it in session under TTErrMsg so it survives the redirect.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event is raised when the page is load
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'To Set Page Time Out
            Dim StrTimeOutFunc As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrTimeOutFunc)

            ' A missing user id also compares equal to an empty string under VB comparison; either
            ' way the client is sent to login and the postback events are suppressed for this
            ' request.
            If Session("evUsrId") = "" Then
                Dim strScript As String
                strScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ''If Page is not postback, Checks that the page is parent/child 
            If Not IsPostBack Then
                ' Child or parent status is worked out only on first load; postbacks take it from
                ' ViewState, where FnVerifyChildPage is expected to store it.
                FnVerifyChildPage()

                'Read the screen session update flag
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If

            ' The session id serves as the unique key for the security check and the audit entries
            ' below.
            Session("UNQID") = Session.SessionID
            Dim StrSecurity() As String = objSecurity.FuncisMnuValid(Session("UNQID"), CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' Any first element other than "-1" means the check failed. The first failure shows
            ' the message page and sets IsFromPostBack. The next request that sees that flag goes
            ' up through ProcBtnUp instead of showing the message again.
            If Not (StrSecurity(0) = "-1") Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrSecurity(1)

                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            ' The screen type is handed over once through session, moved into ViewState and
            ' cleared, so it applies only to this page instance.
            If (Session("evScrType") <> Nothing) And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))

            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" loads the fields kept in session; any other
                ' tag starts a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                'Frames XmlCaption and XmlSchema while initial loading of the page
                StrXmlCaption = FnXMLforCaption()
                Dim xmlDoc As New XmlDocument

                ' The caption XML is loaded into a DOM so ProcAsgnValToCaptn can fill in values,
                ' then serialized back into the string.
                xmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDoc)
                StrXmlCaption = xmlDoc.InnerXml


                'Frames business class with DataSet XmlCaption and XmlSchema while initial loading of the page
                objOMan.ScrXmlCaption = StrXmlCaption
                ' Caption and schema go into ViewState so postbacks can restore them from there
                ' without rebuilding them.
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                ''for cbopurpose main combo
                FnFillcombo(CBOPurpose, "UMNR")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is left by an earlier request (BtnParent_ServerClick sets
                ' "BtnParent"). It is removed before acting, so the replay runs only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is kept under a key prefixed with the screen
                        ' id. When it is empty the sub returns here, which also skips the storage
                        ' writes at the end of Page_Load.
                        Dim strParTBar As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        If strParTBar = "" Then
                            Exit Sub
                        Else
                            FnChangeColValues("evOprtnTag", strParTBar, False)
                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            ' The parent's dataset is copied into the shared Dsflds key while the
                            ' task and toolbar action run. It is then taken back into dsFlds and
                            ' the key removed, so later screens do not read it.
                            Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "Dsflds")
                            FnExecuteTask(False)
                            FnRetriveFromDs()
                            ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                            FnToolbarActions(ToolTxt.Value, True)
                            dsFlds = Session("Dsflds")
                            Session.Remove("Dsflds")
                            FnRetriveFromDs()
                        End If
                    End If
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()

                    Else
                        BtnClose.Visible = True
                        ' On a parent page, a toolbar value of "Z" or empty runs the cancel action
                        ' so the screen starts from a reset state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    Dim objPageInit As Object = FnPageInitFuncs()

                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page for the current operation and stops loading.
                    If Not objPageInit = "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else


                        'Assign values to the controls
                        FnRetriveFromDs()
                        ' Prepends the current toolbar value with a "#" separator, e.g. "A" and
                        ' "X" become "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If

                End If
            Else

                'Framing XmlSchema and XmlCaption for the entity, only on postback.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every Page_Load path that is not left early ends by saving the entity columns and
            ' dataset, so the next request sees this request's changes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set by Page_Load on the login, rights and message-page exits so that no control event runs
    ''' after those decisions.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        ' Control events are raised only when Page_Load has not set the skip flag.
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    'This event is raised before the page is rendered
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            Dim StrCallFunc As String
            Dim strScrId As String

            ' The screen id from the hidden query-string value prefixes the per-screen session
            ' keys.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' These keys are cleared only after Page_Load has read them on first load, so a
                ' parent toolbar action is replayed at most once.
                If Not Session(strScrId + "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId + "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' Runs the task here only when nothing earlier in the request has already registered
            ' the ExecuteTask script, so the task runs at most once per request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            ' Registered last, so the client calls fnOnProcessEnd after the other startup scripts
            ' of this response.
            StrCallFunc = "<script language=JavaScript>"
            StrCallFunc &= "fnOnProcessEnd();<"
            StrCallFunc &= "/script>"

            RegisterStartupScript("OnProcessEnd", StrCallFunc)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Client Events "
    ''This event calls the toolbar fired at client side
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar code typed or set on the client is trimmed before it selects the action.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''This event is raised when the page is triggered with extra parameters for the controls
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" on success. Any other value records the event and its
            ' source in ViewState, shows the message page and fetches the task group from the
            ' dataset.
            Dim ObjFnHiddenControls As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If Not ObjFnHiddenControls = "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                ' On success the controls are refreshed from the dataset and session values are
                ' copied from the business object.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue holds script text that is registered as-is to run on
                ' the client.
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim strStartupScript As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strStartupScript)
                End If
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''This event calls the getit button click on the view screen is clicked
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error flag of "1" sets both the current and previous toolbar values to "Z" and
            ' reverts to the previous toolbar state instead of running the action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''This event is to launch the parent screen on clicking the parent button in child window
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' The flag set after ProcBtnUp is read by the next Page_Load, which replays the parent
            ' toolbar action.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''This event closes the child window on clicking of close button
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ' Closing is handled entirely by ProcBtnClose.
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''This event is executed when the Getbutton is clicked on View screen
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' The get-it action runs through FnGetIt.
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


End Class
