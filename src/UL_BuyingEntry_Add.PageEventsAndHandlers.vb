' Runs a buying-entry screen across its page life cycle and routes its hidden-button postbacks.
' Load checks the session, the login and the menu rights first. It then restores the entity
' collection and dataset from storage. A first request also builds the caption XML and schema,
' fills the combos and replays any button action left in session. Every request that finishes Load
' writes the entity collection and dataset back, and ViewState flags (IsFromPostBack, IsFromEvent,
' PreTBAction) carry state from a shown message page to the btnHdnErrMsg reply. Each handler
' reports failures the same way: it publishes the exception, stores a message in
' Session("TTErrMsg") and redirects to the shared error page.
Imports system.Xml
Imports System.Web
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System
Imports System.Web.SessionState
Imports System.Web.UI
Imports WELNONO.SAM

Partial Public Class UL_BuyingEntry_Add
    Inherits System.Web.UI.Page

#Region "Page Events"

    ''' <summary>
    ''' Only builds the designer controls; a failure here sends the user to the error page before
    ''' Load runs.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    ''' <summary>
    ''' The order of steps matters, because FnRtnColValue reads the entity collection that
    ''' GetEntColFrmStorage restores. Any Exit Sub inside the Try also skips the write-back to
    ''' storage at the end.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '--Checking Session Expiry
            Dim strKeepSessionAlive As String
            ' Session.Timeout is in minutes, so it is turned into milliseconds for setTimeout; a
            ' 20 minute timeout gives 20*60*1000 = 1200000, and FnSessionEnded fires on the client
            ' when the server session would lapse.
            strKeepSessionAlive = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", strKeepSessionAlive)
            '--

            If Session("evUsrId") = "" Then
                Dim StrLogin As String
                StrLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' Only the first request works out child-page status; postbacks read the flag back
            ' from ViewState rather than checking again.
            If Not IsPostBack Then
                'To check whether the page is opened as a popup[child page]
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            ''-
            Session("UNQID") = Session.SessionID
            'checking for validity of menu rights for the User id
            Dim ArrData() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Not ArrData(0) = "-1" Then  'If function returns data
                ' The first failure shows the message page and sets IsFromPostBack; when the check
                ' fails again on a later request, the page moves up a level instead of showing the
                ' message a second time.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    'VRS-125 Changes
                    ProcBtnUp()
                    Exit Sub
                End If
                Me.ViewState("IsFromPostBack") = "True"

                StrRtnErrMsg = ArrData(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' The screen type is a one-shot handoff. It is copied into ViewState and the hidden
            ' field, then cleared in session so later requests do not apply it again.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            'Function call for refresh the session 
            ProcRefreshSessions()

            If Not [IsPostBack] Then
                If Not IsChildPage Then
                    'When the page opened as a stand alone page disable Up button
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" reloads the dataset kept in session; any
                ' other tag builds a fresh dataset and entity variables.
                If Not left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                'When Screen Loads First time make Entity collection Contents ----
                'into Entity Variable Object.
                ProcAsgnEntValues()
                'Create XML for Caption
                StrXmlCaption = FnXMLforCaption()

                'This will assign the content of the caption xml as the value of --
                'the label of ther elements of the collection in caption.aspx-----}}

                Dim XmlDoc As New XmlDocument
                ' The caption XML goes through an XmlDocument so ProcAsgnValToCaptn can fill in
                ' the labels. The filled text is kept in objOMan and ViewState so postbacks can
                ' restore it without building it again.
                XmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlDoc)
                StrXmlCaption = XmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption

                ViewState("StrXmlCaption") = StrXmlCaption
                ' The dataset schema is saved the same way and restored on postback.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema

                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Write into AuditTrial 
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOFundType, "FUND1") 'To fill the FundType combo from MISCcode table
                FnFillcombo(CBOLockInType, "Lock") 'To fill the Lock-In type from MiscCode table
                FnFillcombo(CBOInvestmentType, "INVEST") 'To Fill the Investment type from MiscCode table


                ' Dates are reformatted to Global_asax.DateFormat only when the text parses; text
                ' that does not parse is left as typed.
                If IsDate(TTDBuyDate.Text) Then TTDBuyDate.Text = Format(CDate(TTDBuyDate.Text), Global_asax.DateFormat)
                If IsDate(TTDVoucherDate.Text) Then TTDVoucherDate.Text = Format(CDate(TTDVoucherDate.Text), Global_asax.DateFormat)
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' This replays a button that was pressed before the page reloaded. The key is
                ' removed before acting, so the action runs once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrPrntCLD As String
                        StrPrntCLD = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")

                        'if page is in view mode and user clicks on Up toolbar button ,the page is closed by the following line
                        If StrPrntCLD = "" Then
                            ' This Exit Sub also skips AsgnEntColintoStorage and
                            ' AsgnDsfldsintoSession at the end of Load.
                            Exit Sub
                        End If

                        FnChangeColValues("evOprtnTag", StrPrntCLD, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") is a temporary slot. It is loaded from the
                        ' screen-specific key so FnExecuteTask and FnToolbarActions can use it,
                        ' then moved back into dsFlds and removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True) ''VRS-125 Changes
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")

                        ' The controls are refreshed again here, from the dataset restored out of
                        ' the temporary slot.
                        FnRetriveFromDs()
                    End If
                End If


                ' Outside view mode, a child page shows Up and reinitialises its dataset and
                ' session values. A stand-alone page shows Close and cancels when the toolbar
                ' action is "Z" or empty.
                If Not left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim StrErrStat As Object
                    StrErrStat = FnPageInitFuncs()
                    ' Any result other than "-1" shows the message page and sets IsFromPostBack,
                    ' so the reply handler or the next load goes up a level.
                    If StrErrStat <> "-1" Then
                        'VRS-125 Changes
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(left(FnRtnColValue("evOprtnTag"), 1), False) ''VRS-125 Change
                        Exit Sub
                    End If
                    FnRetriveFromDs()

                    ' The current toolbar action is put in front of the previous value with a "#"
                    ' separator; for example, "A" with an old value of "X" gives "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                    ' Keeps the task group from first load as the default for later requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If


            Else
                ' Postbacks rebuild nothing: caption and schema come from ViewState, and the
                ' entity collection and dataset come from storage.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()


            End If
            ' The state changed on this request is written back so the next request's Get calls
            ' see it.
            AsgnEntColintoStorage()

            AsgnDsfldsintoSession()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

    ''' <summary>
    ''' Set only by Page_Load, on the login and menu-rights exits; it lasts for one request because
    ''' the page object is rebuilt on each request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' Button ServerClick handlers are reached through this call, so returning early stops them
    ''' from running on a request Load has already ended.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim StrScriptName As String
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' On first load, the one-shot parent toolbar action and CALLED keys for this
                ' screen id (field 2 of HdnPageQryStrVal) are removed after Load has used them.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' The task script is registered only if nothing on this request has already registered
            ' it.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            ' Uses the ViewState value so the OM task start is registered once per render, even
            ' when slow connections cause repeated master-page loads.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                'multiple ProcRegStartOMTask call is avoided 
                'during slow connection[MasterPageLoadEventHandler use ViewState value to call this function
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            'replacing end of round robin message display with startup script
            StrScriptName = "<script language=JavaScript>"
            StrScriptName = StrScriptName & "fnOnProcessEnd();<"
            StrScriptName = StrScriptName & "/script>"

            ' fnOnProcessEnd is registered on every render that gets this far without an
            ' exception.
            RegisterStartupScript("OnProcessEnd", StrScriptName)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
#End Region
#Region "Control Events"
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Passes False as the second argument, where Load's replay paths pass True for the
            ' same toolbar actions.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            'to riase an event on the triggering of ctl_OnClick event 
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim RtnErrValue As Object
            ' FnUIEventRtnFuncs returns "-1" when no message needs showing.
            RtnErrValue = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If RtnErrValue <> "-1" Then
                ' The stored value "True#btnHidden" is later split by btnHdnErrMsg into the event
                ' flag and the control to focus.
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)

                ''VRS-125 Changes
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            'The following function will assign the session value to 
            'respective control and make postback of that control
            FnAssgnSessValFrmOM()

            Dim StrSplAXN As String
            ' A non-empty evOMSplValue is registered unchanged as a startup script under the key
            ' "btnHidden".
            If Not FnRtnColValue("evOMSplValue") = "" Then
                StrSplAXN = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrSplAXN)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A message reply of "1" resets both the current and previous toolbar values to "Z"
            ' and returns the toolbar to its previous action. Any other reply runs the toolbar
            ' action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            'VRS-125 Changes
            ProcBtnUp()
            ' Set after ProcBtnUp so the next first-request Load replays the move up from the
            ' parent's stored toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the user's reply to a message page. The reply comes in through HdnErrMsgvalue, and
    ''' the action depends on the ViewState flags set when the message was shown.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim LblNo As Boolean = False
            Dim strMsgValue As String
            strMsgValue = HdnErrMsgvalue.Value
            ' A "Y" reply to a message holding BRExceptions allows the override. The previous
            ' toolbar action becomes the operation tag again and is run with blnAllowOverride set.
            If strMsgValue = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' This is the reply to a rights or page-init failure. The page goes up a level and
                ' clears this screen's stored entity collection and dataset, so the next load
                ' starts fresh.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    'VRS-125 Changes
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"


                    Dim strScrId As String
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing
                    Exit Sub
                End If
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then

                    Dim ArrIsFromEvent() As String

                    ' "True#btnHidden" splits into ["True","btnHidden"], which restores the flag
                    ' as "True" and puts focus on btnHidden. A value with no "#" keeps only the
                    ' flag.
                    ArrIsFromEvent = Me.ViewState("IsFromEvent").Split("#")
                    Select Case ArrIsFromEvent.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = ArrIsFromEvent(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = ArrIsFromEvent(0)
                            SetFocus(ArrIsFromEvent(1))
                    End Select
                End If

                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' For a "C" action whose message holds Process entries, an "N" reply cancels.
                    ' Otherwise, on a page with a child, the current tag is saved and the previous
                    ' action is forced to "M".
                    If ToolTxt.Value = "C" Then
                        'To Check whether there exists any exception in process
                        'if so set the variable as check
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strMsgValue = "N" Then
                                LblNo = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If LblNo Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If

                    ' Whatever PreTBAction now holds becomes both the operation tag and the
                    ' toolbar value before the record is marked as modified.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A reply to an event message only clears the flag; the toolbar state stays as
                    ' it is.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Unload
        Try
            ' Sets each page-level field to Nothing at the end of the request.
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing

            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            'VRS Change
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing  ''VRS-125 Change
            StrAddPageName = Nothing ''VRS-125 Change
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
#End Region

End Class
