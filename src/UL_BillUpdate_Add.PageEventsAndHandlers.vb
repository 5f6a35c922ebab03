' Runs the page lifecycle and server-side button handlers for a data-entry web form. Page_Load
' checks the login and menu access first. On the first request it then builds the entity
' collection and dataset, the caption XML and the schema, and replays any parent or child
' navigation stored in Session("BtnTriggered"); on a postback it restores the caption and schema
' from ViewState. At the end of each load that runs to completion, the entity collection and
' dataset are written back to storage and session so later handlers read the same state. A flag
' set during load makes the RaisePostBackEvent override skip control events, and the ViewState
' keys "IsFromPostBack", "IsFromEvent" and "PreTBAction" connect the message shown by one request
' to btnHdnErrMsg on the next.
Imports System.Xml
Imports System.Web.UI
Imports WELNONOFRW
Partial Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strSessionExp As String
            ' Session.Timeout is in minutes, so it is multiplied by 60 and 1000 to give the
            ' milliseconds setTimeout expects; for example, 20 minutes becomes 1200000 ms.
            strSessionExp = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strSessionExp)

            ' An empty user id leads to the login script, and postback events are suppressed so no
            ' handler runs against an empty session.
            If Session("evUsrId") = "" Then
                Dim strLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' Page fields do not survive between requests, so on a postback the child-page flag is
            ' read back from ViewState.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID
            ' The session id, the screen identifier from part 1 of the hidden query-string value,
            ' the branch and the job role are passed to the menu check; element 0 is compared with
            ' "-1" and element 1 holds the message.
            Dim arrMnuData As String() = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Any result other than "-1" diverts the request. The first time, the message is shown
            ' and IsFromPostBack is set to "True"; a later load with that flag goes straight to
            ' ProcBtnUp.
            If Not arrMnuData(0) = "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = arrMnuData(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' A screen type handed over through the session is used once: it is copied into
            ' ViewState and the hidden field, then cleared.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            ' The entity collection must be loaded before any FnRtnColValue call below reads the
            ' operation tag.
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                ' Operation tags that start with "V" reuse the dataset already held in session
                ' instead of building a new one.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                ' The caption XML is loaded into a DOM, filled with values, serialized again and
                ' stored on objOMan and in ViewState, so postbacks can restore it without
                ' rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim xmlCapDoc As New XmlDocument
                xmlCapDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlCapDoc)
                StrXmlCaption = xmlCapDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The schema of the new dataset is kept the same way for restoration on postbacks.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOMonth, "Month")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' Session("BtnTriggered") carries a button press across a reload; it is removed
                ' before acting so the action replays only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is read from a per-screen key built from part
                        ' 2 of the hidden value plus "PrntTlBarAXN". If it is empty, the load ends
                        ' here and skips the storage writes at the end.
                        Dim strBtnEvent As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strBtnEvent = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", strBtnEvent, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The dataset saved under the per-screen key is exposed under the plain
                        ' "Dsflds" key while the task runs, then read back into dsFlds and
                        ' removed.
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

                ' For operations that do not start with "V", a child page re-initializes from
                ' session variables, and a top-level page whose toolbar value is "Z" or empty is
                ' cancelled.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then

                    If IsChildPage Then
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    ' FnPageInitFuncs returns "-1" when there is nothing to report; any other
                    ' value shows the message page for the current operation letter and ends the
                    ' load.
                    Dim objRetVar As Object = FnPageInitFuncs()
                    If objRetVar <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar action is prefixed with "#"; for example, "A" and an
                    ' existing "M" give "A#M".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")

                End If
            Else
                ' On a postback the caption and schema come from ViewState, and the entity
                ' collection and dataset come from storage and session.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every load that reaches this point saves its state, so the event handlers and the
            ' next request work on the same values.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' Each handler follows the same pattern: it publishes the exception, stores a
            ' translated message in the session and redirects to the shared error page.
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load runs before postback events are raised, so a value set there decides whether
    ''' RaisePostBackEvent forwards the event to the control.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strOnProcessEnd As String
            ' Part 2 of the hidden query-string value is the prefix for the per-screen session
            ' keys.
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not IsPostBack Then


                ' After the first render, the per-screen parent action and "CALLED" keys are
                ' cleared so they cannot affect later loads.
                If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(ScrId & "PrntTlBarAXN")
                End If
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    Session.Remove(ScrId & "CALLED")
                End If
            End If

            ' FnExecuteTask(True) is called only when no startup script keyed "ExecuteTask" has
            ' been registered during this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            ' A pending task group kept in ViewState is registered again on every render.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(Me.ViewState("OMTaskGroup")), False)
            End If

            strOnProcessEnd = "<script language=JavaScript>"
            strOnProcessEnd &= "fnOnProcessEnd();<"
            strOnProcessEnd &= "/script>"
            ' fnOnProcessEnd is registered after the task scripts above.
            RegisterStartupScript("OnProcessEnd", strOnProcessEnd)

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" means continue. Any other result shows a message and records "True#btnHidden",
            ' which btnHdnErrMsg later splits to restore focus to this button.
            Dim strRetVal As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If strRetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script exactly as stored.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                Dim strSplStartupScript As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strSplStartupScript)
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden value of "1" resets both toolbar fields to "Z" and restores the previous
            ' action; otherwise the action in ToolTxt is run.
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

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ProcBtnUp()
            ' The trigger is stored after ProcBtnUp so the next Page_Load replays the parent
            ' action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnVal As Boolean = False
            Dim strErrVal As String = HdnErrMsgvalue.Value
            Dim strArr() As String
            ' A "Y" answer to a message containing BRExceptions reruns the previous toolbar action
            ' with override allowed. The hidden value is then cleared so the answer is not reused.
            If strErrVal = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' This branch answers the access message from Page_Load: it moves up, marks BtnUp
                ' for a child page, resets the flag and clears the per-screen entity and dataset
                ' copies.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If

                    Me.ViewState("IsFromPostBack") = "False"
                    Dim strPageID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strPageID & "EntColl") = Nothing
                    Session(strPageID & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' A value such as "True#btnHidden" splits into the flag and a control id;
                    ' focus goes to that control and only "True" is kept for the test below.
                    strArr = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strArr.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strArr(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strArr(0)
                            SetFocus(strArr(1))
                    End Select
                End If

                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' For the "C" action with a Process message, an "N" answer cancels. Otherwise,
                    ' on a page with a child page, the tag is saved and "M" becomes the previous
                    ' action.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strErrVal = "N" Then
                                blnVal = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnVal Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' In each non-event case, the operation tag and toolbar are set to PreTBAction
                    ' and the record is marked as modified before the previous action is restored.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' An event message needs no toolbar restore; only the flag is reset.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' The per-request objects and values are released when the page unloads.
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
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


End Class
