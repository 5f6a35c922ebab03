' Drives the account-selling add screen through the ASP.NET page lifecycle, keeping its state in
' Session and ViewState between requests. Page_Load checks the login and menu rights, then either
' builds the screen on first load or restores the caption XML, schema, entity collection and
' dataset on postback, and writes them back to storage at the end. Hidden buttons posted from
' client script carry toolbar actions, message-box answers and navigation back to a parent page.
' Flags such as ViewState "IsFromPostBack" and "IsFromEvent" and Session "BtnTriggered" link one
' request to the handler or load path that runs on the next one. Page_PreRender registers the
' client scripts that close each round trip.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.CustInfo.OM
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTDeveloper
Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page
#Region "Variable Declaration"
#End Region
#Region "Controls"
#End Region
#Region "Page Load event"
    ''' Procedure:      Page_Load
    ''' Incorporates all 'Actions' that need to be done at Page Load time.
    ''' Also calls other procesdure which are executed at page load
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrTtScript As String
            Dim StrLgout As String

            ' Session.Timeout is in minutes, so it is scaled to milliseconds for setTimeout; a
            ' 20-minute timeout gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs in
            ' the browser.
            StrTtScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrTtScript)

            '~~~ Redirecting to Login page if the connection to the DB is expried
            If Session("evUsrId") = "" Then
                ' With no user id in the session the page only registers a client-side jump to the
                ' login page.
                StrLgout = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLgout)
                ' The flag stops control postback events from running on a page that never
                ' finished loading (see RaisePostBackEvent below).
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' IsChildPage is worked out only on the first request, so postbacks read it back
                ' from ViewState.
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            ' The session id doubles as the unique id passed to the security check and the audit
            ' trail.
            Session("UNQID") = Session.SessionID
            'Security Check
            Dim strRetVal() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenName), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Any first element other than "-1" means the menu check failed.
            If strRetVal(0) <> "-1" Then
                ' On the first failure the message in strRetVal(1) is shown and IsFromPostBack is
                ' set to "True". A later request that still fails then goes straight to ProcBtnUp
                ' instead of showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strRetVal(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' The screen type is passed once through Session. It is copied to ViewState and a
            ' hidden field, then cleared so that a later page does not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                Me.HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            'RefreshSessions and storing of Ent Coll and Dsflds Session values into screen viewstate
            GetEntColFrmStorage()
            ' The entity collection must be loaded from storage before FnRtnColValue("evOprtnTag")
            ' is read below.
            ProcRefreshSessions()
            If Not IsPostBack Then
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" reuses the dataset already held in session;
                ' any other tag builds a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                'Call this procedure to assign End collection values to components for page render
                ProcAsgnEntValues()
                'XmlCaption file for Caption
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is passed through ProcAsgnValToCaptn as a document and
                ' serialized back. The result, like the dataset schema, is kept in ViewState so
                ' that postbacks can restore both without rebuilding them.
                Dim DocDet As New System.Xml.XmlDocument
                DocDet.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(DocDet)
                StrXmlCaption = DocDet.InnerXml()
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'AuditTrail
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                'Denomination
                FnFillcombo(CBOCyID, "cy")

                'Set User Branch language to Session version of it here
                TTBIntAcctTxn.Language = Session("evUsrBrwLang")
                ' Makes every change to the account id post back so that TXTAcctID_TextChanged
                ' runs.
                CType(TXTAcctID, TTtext.FRW.TTtext).AutoPostBack = True
                ' Page Init functions
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is a one-shot flag set by an earlier request. It is removed before
                ' it is acted on, so the replay happens only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim PrntPgAction As String
                        ' The parent toolbar action is kept in session under the screen name plus
                        ' "PrntTlBarAXN". When it is empty this Exit Sub also skips the write-back
                        ' to storage at the end of Page_Load.
                        PrntPgAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenName) & "PrntTlBarAXN")
                        If PrntPgAction = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", PrntPgAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is placed under the shared "Dsflds" key while
                        ' the task runs and the toolbar action is replayed. It is then copied back
                        ' into dsFlds and the key is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenName) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = (Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenName) & "PrntTlBarAXN"))
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' An empty or "Z" toolbar value on a top-level page resets the screen
                        ' through ProcCancelAction.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()

                        End If
                    End If
                    ' Execute the functions called at Page_Init event
                    Dim retVal As Object
                    retVal = FnPageInitFuncs()
                    ' A result other than "-1" from the init functions shows the message page for
                    ' the current operation letter. IsFromPostBack is set so that btnHdnErrMsg
                    ' later takes the ProcBtnUp path.
                    If retVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value is put in front of the previous hidden value with
                    ' a "#" separator; for example "A" and "M" give "A#M".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' Postbacks rebuild the business options and denomination XML, then restore the
                ' caption and schema saved in ViewState on the first load.
                FnLoadBsnsOptns()
                FnFormDenomXML(TTBIntAcctTxn, Nothing)
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                'GetEntCollFrom storage
                GetEntColFrmStorage()
                'GetDsfldsFrmSession
                GetDsfldsFrmSession()
            End If
            ' Storage is refreshed on every request that reaches this point, so the handlers that
            ' run after Load see the same entity collection and dataset.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' Every handler in this class treats failure the same way: publish the exception, keep
            ' a translated message in Session and redirect to the shared error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Each request gets a new page instance, so the flag starts False and only Page_Load sets it.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Postback events are raised after Load, so this check can suppress the button handlers
        ' once Page_Load has redirected or shown a message.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
#End Region
#Region "Page_PreRender event"
    ''' Procedure:              Page_PreRender
    ''' Register Startup Script at Page_PreRender event
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrCallFn As String
        Dim StrCurrPgID As String
        Try
            StrCurrPgID = FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenName)
            ' The parent-action and "CALLED" keys are removed only after a first load has used
            ' them in Page_Load, so they are never replayed on later postbacks.
            If Not IsPostBack Then
                If Not Session(StrCurrPgID & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrCurrPgID & "PrntTlBarAXN")
                End If
                If Not Session(StrCurrPgID & "CALLED") Is Nothing Then
                    Session.Remove(StrCurrPgID & "CALLED")
                End If
            End If

            ' FnExecuteTask(True) is skipped when a startup script under the "ExecuteTask" key is
            ' already registered in this request, so it runs at most once here.
            If IsStartupScriptRegistered("ExecuteTask") = False Then
                FnExecuteTask(True)
            End If
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If
            'Change the OnProcessEnd during postback
            StrCallFn = "<script language=JavaScript>"
            ' The closing tag is split across two strings; the script calls fnOnProcessEnd on
            ' every render.
            StrCallFn += "fnOnProcessEnd();<"
            StrCallFn += "/script>"
            RegisterStartupScript("OnProcessEnd", StrCallFn)

            ' code to check acronym in fnhtmlHelp not in thetoolkit
            If txtGetIt.Value <> "" And txtGetIt.Value = HDNQryVUAcronym.Value Then
                Session("ACRONYM") = Nothing
                FnGetIt()
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
#Region "Hidden Button Click Events"
    '  Sucess message if button press in tollbar
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The posted toolbar code is trimmed before it is dispatched, then FnCallAppropriation
            ' runs for the same request.
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim ObjValue As Object
            ' A result other than "-1" means the event rules produced a message. "True#btnHidden"
            ' is stored so that btnHdnErrMsg can tell an event message from a toolbar one and put
            ' focus back on the control.
            ObjValue = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If ObjValue <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            'If you have tab page, bring tabxml data into dsflds toolbar aciton
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            'If parent tool bar refrsh and call, when done retrive back the xml data from dsfldss
            'for tab pages
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrPassToMain As String
                StrPassToMain = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrPassToMain)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error-message value of "1" resets both toolbar fields to "Z" and goes back to the
            ' previous toolbar action instead of running the GHU action.
            If Me.HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
                FnCallAppropriation()
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' If an acronym is waiting in session, it is moved into the Get It box and a client
            ' script clicks btnGetIt, so the lookup runs on the next postback.
            If Session("ACRONYM") <> Nothing Then
                txtGetIt.Value = Session("ACRONYM")
                Session("ACRONYM") = Nothing
                Dim StrFormGetItClick As String
                StrFormGetItClick = "<script language=javascript>document.getElementById('btnGetIt').click();</script>"
                RegisterStartupScript("getAcronym", StrFormGetItClick)
            Else
                ProcBtnUp()
                ' Set after ProcBtnUp so that the next first load of the parent page replays its
                ' saved toolbar action in Page_Load.
                Session("BtnTriggered") = "BtnParent"
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ' for timer
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strSplit() As String
            Dim blnCancel As Boolean
            blnCancel = False
            Dim StrQryStr As String
            ' Three cases are handled in order: a "Y" answer to a business-rule exception
            ' overrides it and replays the toolbar action, a pending security or init failure
            ' moves up a page, and anything else returns to the previous toolbar action.
            If HdnErrMsgvalue.Value = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                Me.HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ' The screen's session copies of the entity collection and dataset are cleared, so
                ' a later visit starts from fresh storage.
                Me.ViewState("IsFromPostBack") = "False"
                StrQryStr = FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrting.ScreenName)
                Session(StrQryStr & "EntColl") = Nothing
                Session(StrQryStr & "Dsflds") = Nothing
                Exit Sub
            Else
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' The stored value has the form "flag#control". For example, "True#TXTAcctID"
                    ' leaves "True" and sets focus on TXTAcctID, and a value without "#" is kept
                    ' unchanged.
                    strSplit = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strSplit.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strSplit(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strSplit(0)
                            SetFocus(strSplit(1))
                    End Select
                End If
                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' After a "C" action with a Process message, an "N" answer cancels. Otherwise,
                    ' on a page with a child page, the current tag is kept in OprtnTagTemp and the
                    ' screen moves on as "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If HdnErrMsgvalue.Value = "N" Then
                                blnCancel = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnCancel = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                        'from audit InqueryView
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Each non-event path ends by setting the operation tag and toolbar field to
                    ' PreTBAction, marking the record as modified and returning to that action.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' Messages raised by control events need no toolbar restore; the flag is only
                    ' reset.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Page-level objects and values are set to Nothing at the end of each request. Nothing
            ' carries over through fields, only through Session and ViewState.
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
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#Region " Default "
#End Region

#Region " Events "
#End Region

#Region " User defined methods "

#End Region

    Private Sub TXTAcctID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Try
            CType(TXTAcctID, TTtext.FRW.TTtext).Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim ObjValue As Object
            Dim StrPassToMain As String

            ' Uses the same event-rule pattern as btnHidden; a result other than "-1" shows the
            ' message and returns before the account is passed on.
            ObjValue = FnUIEventRtnFuncs("TXTAcctID", "TextChanged")

            If ObjValue <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            'If you have tab page, bring tabxml data into dsflds toolbar aciton
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            'If parent tool bar refrsh and call, when done retrive back the xml data from dsfldss
            'for tab pages
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrPassToMain = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTAcctID", StrPassToMain)
            End If

            Dim StrFn As String
            Dim Pending As String

            ' Registers the appropriation call for the TTBIntAcctTxn control on the next render.
            StrFn = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", StrFn)
            ' to Apply Pending        
            ' to put the AcctID in Channel
            TTBIntAcctTxn.GetAcctID = CType(TXTAcctID, TTtext.FRW.TTtext).Text.ToString
            ' to Apply pending
            If TTBIntAcctTxn.ShowPending = "Y" Then
                Pending = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", Pending)
            End If

            ' Focus goes back to the account box after the postback that this text change caused.
            SetFocus("TXTAcctID")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
