' Runs the page lifecycle and hidden-button server-click handlers for an account-enquiry add
' screen. Page_Load checks the login and menu security, then restores or builds the entity
' collection, the dsFlds dataset, and the caption/schema XML. Handlers pass clicks to toolbar,
' event and navigation routines, while PreRender registers the closing client scripts. State moves
' between requests through Session keys prefixed with the screen id (piece 2 of HdnPageQryStrVal),
' ViewState flags such as IsFromPostBack, IsFromEvent and PreTBAction, and the one-shot
' Session("BtnTriggered") marker. blnSkipPostBackEvents lets Page_Load stop control events from
' firing.
Imports System.Xml
Imports WELNONOFRW.FRW.TTTextFile
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.ErrHandler.ErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.Services
Imports System.ComponentModel
Imports System.Web.UI
Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim StrSessTimeout As String
        Dim BSesstionErr() As String
        Dim strScriptLogin As String
        Try

            'Inserted for Session Time Expiration
            StrSessTimeout = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            ' The script schedules FnSessionEnded after Session.Timeout minutes converted to
            ' milliseconds, so 20 minutes becomes 20*60*1000 = 1,200,000 ms.
            Me.RegisterStartupScript("SessionExp", StrSessTimeout)
            'End of code to Show Session Expired Alert

            If Session("evUsrId") = "" Then
                ' A missing or empty user id sends the browser to the login page through
                ' client-side FnLinkUp. In VB a Nothing session value also equals "", so an absent
                ' key takes this path too.
                strScriptLogin = "<SCRIPT language='javascript'>FnLinkUp('" & "/UI_login.aspx" & "')</SCRIPT>"
                Me.RegisterStartupScript("Login", strScriptLogin)
                ' Setting this flag stops RaisePostBackEvent, so no button handler runs for an
                ' unauthenticated request.
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            '*******check for child page****
            If IsPostBack = False Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postbacks the child-page flag comes from ViewState instead of being checked
                ' again.
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            'Security Coding
            Session("UNQID") = Session.SessionID
            ' The menu-validity check gets the page id (piece 1 of HdnPageQryStrVal), branch and
            ' job role. Element 0 of the result is "-1" when access is allowed; otherwise element
            ' 1 holds the message text.
            BSesstionErr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If BSesstionErr(0) <> "-1" Then

                ' The first failure shows the message page and sets IsFromPostBack. A later
                ' request that arrives with the flag already set goes straight up to the parent
                ' instead of showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                Me.ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = BSesstionErr(1)
                'New Code Added to Display Err msg on Parent Page
                FnShowMsgPage("PB", False)
                ' Skipping control events here means no handler works on a page whose security
                ' check failed.
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            'End of Security Coding

            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' The screen type travels through Session only once: it is copied into ViewState
                ' and the hidden field, then cleared, so only the first page that reads it gets
                ' it.
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            ' The entity collection must be loaded before ProcRefreshSessions and before any
            ' FnRtnColValue lookup below.
            GetEntColFrmStorage()

            ProcRefreshSessions()

            If IsPostBack = False Then
                '*******check for child page****
                If IsChildPage = False Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" means view mode, which reuses the dataset
                ' already in session instead of creating a fresh one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                ' The caption XML is built, filled through the DOM, and then kept in objOMan and
                ' ViewState so postbacks can restore it without rebuilding it.
                StrXmlCaption = FnXMLforCaption()
                Dim objXmlDoc As New XmlDocument()
                objXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objXmlDoc)
                StrXmlCaption = objXmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                ' The schema comes from the current dsFlds, so it reflects whichever dataset was
                ' loaded or initialised above.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                'To insert into audit trail table
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOPurpose, "AcctEnq")
                'Chk whether the page should trigger the View mode
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                'When the Page has been created by different Btn These code will merge the process with that
                'Getit Process
                If Session("BtnTriggered") IsNot Nothing Then
                    ' The marker was left by the previous request's handler, for example
                    ' BtnParent_ServerClick or btnHdnErrMsg. It is removed before acting so it
                    ' replays only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                        'BtnUp Process
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrToolBarTxtTemp As String
                        ' The parent's pending toolbar action is stored under screen id +
                        ' "PrntTlBarAXN". If it is empty the method exits, which also skips the
                        ' storage save and the grid hiding at the end.
                        StrToolBarTxtTemp = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrToolBarTxtTemp = "" Then
                            Exit Sub
                        Else
                            'code for option list display.. is written on toolbar function with respect to the events
                            FnChangeColValues("evOprtnTag", StrToolBarTxtTemp, False)
                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            ' The screen-specific dataset is copied to the generic "Dsflds" key.
                            ' After the task and toolbar actions run, it is read back into dsFlds
                            ' and the key is removed. FnRetriveFromDs runs both before and after
                            ' that round trip.
                            Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                            FnExecuteTask(False)
                            FnRetriveFromDs()
                            ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                            FnToolbarActions(ToolTxt.Value, True)
                            dsFlds = CType(Session("Dsflds"), DataSet)
                            Session.Remove("Dsflds")
                            FnRetriveFromDs()
                        End If
                    End If
                End If
                'End : Check whether getit is clicked in parent page before opening child page
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    '*******check for child page****
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' On a top-level page, a toolbar value of "Z" or empty triggers the cancel
                        ' action so the screen starts clean.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    Dim CheckVal
                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page for the current operation and sets IsFromPostBack, so the
                    ' acknowledgement click in btnHdnErrMsg_ServerClick goes back up.
                    CheckVal = FnPageInitFuncs()
                    If CheckVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                    End If
                    'First this was in View Block but in edit, when record touched and closes without updating
                    'the record, message different value is removed
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' After init, the task group is saved as DefaultOMTask, and HdnDynTlBrChange
                    ' above is prefixed with the current toolbar code and "#".
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' Postbacks restore caption and schema from ViewState, which first-load requests
                ' wrote.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' The entity collection and dataset are saved back only on paths that reach here;
            ' every Exit Sub above skips this save.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            Grid_ECS.Visible = False
        Catch ex As Exception
            ' Every handler in this class uses the same failure path: publish the exception, store
            ' a localised message in Session("TTErrMsg"), and redirect to the shared error page.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Only Page_Load sets this flag, and it resets to False for each new page instance.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Skipping the base call suppresses all server-click handlers for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScript As String
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If IsPostBack = False Then
                ' On a first load, the parent action and CALLED keys are removed after Page_Load
                ' has used them, so a later fresh open of the same screen does not replay them.
                If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(StrScrId & "PrntTlBarAXN")
                If Session(StrScrId & "CALLED") IsNot Nothing Then Session.Remove(StrScrId & "CALLED")
            End If
            ' The task runs here only if nothing earlier in the request registered the ExecuteTask
            ' script, which avoids emitting it twice.
            If IsStartupScriptRegistered("ExecuteTask") = False Then FnExecuteTask(True)

            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ' Any pending task group in ViewState is registered again on every render,
                ' postbacks included.
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If


            strScript = "<script language=JavaScript>"
            ' The closing tag is split as "<" + "/script>"; concatenated, the markup reads
            ' fnOnProcessEnd();</script> and tells the client that processing has ended.
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            Me.RegisterStartupScript("OnProcessEnd", strScript)


        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Toolbar buttons post through this hidden button, with the action code placed in
            ' ToolTxt.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim CheckVal As Object
            ' FnUIEventRtnFuncs returns "-1" when the event logic succeeded.
            CheckVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            Dim strOMTask As String
            If CheckVal <> "-1" Then
                ' The value "True#btnHidden" is split later in btnHdnErrMsg_ServerClick: "True"
                ' marks the message as coming from an event, and the second piece is the control
                ' that gets focus back.
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMTask = FnRtnColValue("evOMSplValue")
                ' The special value is emitted as a startup script exactly as stored.
                RegisterStartupScript("btnHidden", strOMTask)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" resets both toolbar fields to "Z" and reverts to the previous action
            ' instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The marker is read on the next first-load request, where Page_Load runs the parent's
            ' pending toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim StrTmp As String
            Dim strArr() As String
            Me.ViewState("FLAG") = "1"
            Dim BSessionExpire As Boolean
            BSessionExpire = False
            StrTmp = HdnErrMsgvalue.Value
            ' A "Y" reply to a message of type BRExceptions enables override and re-runs the
            ' previous toolbar action with it.
            If StrTmp = "Y" And Me.FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' This is the acknowledgement after a security or init failure: the page goes up
                ' and clears its screen-specific entity and dataset session entries, so a reopen
                ' starts fresh.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                    Me.ViewState("IsFromPostBack") = "False"
                    Dim StrScrId As String
                    StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrScrId & "EntColl") = Nothing
                    Session(StrScrId & "Dsflds") = Nothing
                    Exit Sub
                End If

                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' For example, "True#btnHidden" splits into 2 parts, so the flag becomes
                    ' "True" and focus returns to btnHidden.
                    strArr = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strArr.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strArr(0)
                        Case 2 'IsFromEvent
                            Me.ViewState("IsFromEvent") = strArr(0)
                            SetFocus(strArr(1))
                    End Select
                End If
                If Me.ViewState("IsFromEvent") <> "True" Then
                    'Code for Cancel Button Click to close the Window on clicking Yes , No Match Found in the Error Page when
                    'invoked on Cancel Button Click of the Page
                    If ToolTxt.Value = "C" Then
                        ' A "Process" message shown after Cancel ("C") means: "N" cancels the
                        ' screen, and "Y" on a page with child pages keeps the operation tag and
                        ' switches to modify ("M").
                        If Me.FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrTmp = "N" Then
                                BSessionExpire = True
                            Else
                                If blnHasChildPage Then
                                    Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    Me.ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    'End : Code for Cancel
                    FnRetriveFromDs()
                    If BSessionExpire = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    Else
                        ' On a view-type screen, a previous action of "V" is reset to "Z" before
                        ' the screen is restored.
                        If StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                            Me.ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                            FnToolbarActions(Me.ViewState("PreTBAction"), True)
                        End If
                    End If
                    ' Whatever the branch, the operation tag and toolbar are put back to
                    ' PreTBAction, and the screen returns to that action.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                    Exit Sub
                Else
                    ' For event-driven messages, only the flag is reset and the page is left as it
                    ' is.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Instance members are cleared after rendering. Anything that must survive to the next
            ' request lives in Session or ViewState, which Page_Load saves before this runs.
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
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
