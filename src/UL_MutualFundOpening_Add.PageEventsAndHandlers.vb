' Runs the page lifecycle and the server-side control events for this Web Forms page. Page_Load
' checks the login and menu access, then either builds the screen on first load or restores its
' caption XML, schema and dataset on postback, and saves the entity collection and dataset again
' at the end. State passes between requests through Session keys prefixed with the page name,
' ViewState flags (IsFromPostBack, IsFromEvent, PreTBAction, OMTaskGroup) and hidden fields such
' as ToolTxt and HdnErrMsgvalue. A click handler or the message-page answer can leave
' Session("BtnTriggered") set, and the next first load replays the parent screen's toolbar action.
' Every handler publishes any exception, stores a message in Session("TTErrMsg") and redirects to
' the error page.
Imports System.Xml
Imports System.Web.UI.WebControls
Imports WELNONO.UTILITIES

Partial Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

#Region "Event Procedures"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim ScriptString As String
            Dim StrExpMsg() As String
            Dim StrScript As String
            Dim xmlDoc As XmlDocument
            Dim StrPrntAxn As String
            Dim objRtnVal As Object

            ' Session.Timeout is in minutes, so it is turned into milliseconds for setTimeout; a
            ' 20-minute timeout gives 20*60*1000 = 1,200,000 ms before FnSessionEnded runs in the
            ' browser.
            ScriptString = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", ScriptString)

            ' A missing or empty user id sends the browser to the login page by script, and
            ' blnSkipPostBackEvents stops RaisePostBackEvent from running any control handler in
            ' this request.
            If Session.Item("evUsrId") = "" Then
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' IsChildPage is worked out only on the first load and is read back from ViewState on
            ' postbacks, so the later handlers see the same value.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If

            ' The session id is stored as UNQID, which is the key passed to the security and audit
            ' calls.
            Session("UNQID") = Session.SessionID

            ' The second element of the page query-string value is the page name, which this file
            ' also uses as the prefix of its Session keys; the result array holds "-1" at index 0
            ' on success and a message at index 1 otherwise.
            StrExpMsg = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session.Item("evBrId")), CStr(Session.Item("evJobRole")), StrErrMsg)

            ' On the first failed check the message page is shown and IsFromPostBack is set; a
            ' later failure, or the message answer in btnHdnErrMsg_ServerClick, then goes up
            ' through ProcBtnUp instead.
            If StrExpMsg(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrExpMsg(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            'Get Screen Type
            If Session("evScrType") <> Nothing And Not (Trim(CStr(Session("evScrType"))) = "") Then
                ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If

            ' The entity collection is restored before the sessions are refreshed and the column
            ' values are read; it is saved back at the end of the method.
            GetEntColFrmStorage()

            ProcRefreshSessions()

            If Not IsPostBack Then

                ' Both navigation buttons start hidden here and are shown again below, outside
                ' view mode: BtnParent for child pages and BtnClose for the others.
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False

                ' An operation tag starting with "V" means view mode, where the dataset is
                ' reloaded from Session instead of being initialised.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is parsed so ProcAsgnValToCaptn can edit the document. It is
                ' then serialised again and kept in objOMan and ViewState, so postbacks reuse it
                ' without rebuilding.
                xmlDoc = New XmlDocument()
                xmlDoc.LoadXml(StrXmlCaption)

                ProcAsgnValToCaptn(xmlDoc)

                StrXmlCaption = xmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is kept in ViewState in the same way as the caption, and the
                ' postback branch restores both.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOCyID, "cy")
                TTBIntAcctTxn.Language = CStr(Session.Item("evUsrBrwLang"))

                ' With AutoPostBack on, editing the account id posts back and raises
                ' TXTAcctID_TextChanged.
                DirectCast(TXTAcctID, TextBox).AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by a handler in an earlier request and removed here, so it
                ' is replayed once; "btnGetIt" repeats the get-it action, while "BtnParent" or
                ' "BtnUp" restore the parent's toolbar action.
                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' With no saved parent action the method exits here, which also skips
                        ' storing the entity collection and dataset at its end.
                        StrPrntAxn = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        If StrPrntAxn = "" Then
                            Exit Sub
                        End If

                        'Save the Parent Screen Params before executing the Child
                        FnChangeColValues("evOprtnTag", StrPrntAxn, False)

                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The saved dataset is held in Session("Dsflds") while the task and the
                        ' toolbar action run; dsFlds is then reset from that copy, the temporary
                        ' key is removed, and the controls are filled again.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ' The parent action key is removed in Page_PreRender on first loads, so it
                        ' is only available during this request.
                        ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                ' Outside view mode, a child page re-initialises its dataset from session
                ' variables, while a top-level page with toolbar value "Z" or empty runs the
                ' cancel action.
                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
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

                    ' A return value other than "-1" shows the message page using the first
                    ' character of the operation tag; setting IsFromPostBack makes the message
                    ' answer go back through ProcBtnUp.
                    objRtnVal = FnPageInitFuncs()

                    If objRtnVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' The current toolbar value and "#" are put in front of the hidden value; for
                    ' example "A" with an existing "X" gives "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")

                End If
            Else
                ' On postbacks the caption and schema come from ViewState instead of being
                ' rebuilt, and the entity collection and dataset are reloaded from storage.
                FnLoadBsnsOptns()
                FnFormDenomXML(TTBIntAcctTxn, Nothing)
                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every path that reaches this point saves the state; the early Exit Sub paths above
            ' do not.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This flag is set only by Page_Load's early exits. Because it is checked in the
    ''' RaisePostBackEvent override, no button or text-change handler runs after such an exit.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim ScriptString As String
            Dim StrPageName As String

            ' On first loads the one-shot keys PrntTlBarAXN and CALLED are removed, so a parent
            ' action is replayed only once.
            StrPageName = CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2))
            If Not IsPostBack Then
                If Not (Session(StrPageName & "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(StrPageName & "PrntTlBarAXN")
                End If
                If Not (Session(StrPageName & "CALLED") Is Nothing) Then
                    Session.Remove(StrPageName & "CALLED")
                End If
            End If

            'Bug No 12082 Starts
            If Not (IsStartupScriptRegistered("ExecuteTask")) Then
                ' FnExecuteTask(True) runs only when no startup script under the key "ExecuteTask"
                ' was registered earlier in this request.
                FnExecuteTask(True)
            End If
            'Bug No 12082 Ends

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If

            ' The registered script calls fnOnProcessEnd on every render, whichever handler ran.
            ScriptString = "<script language=JavaScript>"
            ScriptString += "fnOnProcessEnd();<"
            ScriptString += "/script>"
            RegisterStartupScript("OnProcessEnd", ScriptString)

            ' When txtGetIt holds the same acronym as HDNQryVUAcronym, the pending ACRONYM is
            ' cleared and the get-it action runs.
            If (Not txtGetIt.Value = "") And txtGetIt.Value = HDNQryVUAcronym.Value Then
                Session("ACRONYM") = Nothing
                'Added for BUG_20093
                FnGetIt()
            End If
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The trimmed toolbar code in ToolTxt picks the action, and FnCallAppropriation runs
            ' after it.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
            FnCallAppropriation()
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim objRtnVal As Object
            Dim StrJS As String

            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' A return value other than "-1" stores "True#btnHidden", which
            ' btnHdnErrMsg_ServerClick later splits to restore "True" and to put the focus back on
            ' btnHidden.
            objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            ' A non-empty evOMSplValue is registered as a startup script.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                StrJS = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrJS)
            End If
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error answer of "1" resets both toolbar fields to "Z" and returns to the previous
            ' action; otherwise the toolbar action runs.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
                FnCallAppropriation()
            End If
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try

            ' A pending acronym is moved into txtGetIt, and a script clicks btnGetIt so that
            ' btnGetIt_ServerClick handles it on the next postback. Otherwise the page goes up,
            ' and BtnTriggered makes the next first load replay the parent's action.
            If Session("ACRONYM") <> Nothing Then
                txtGetIt.Value = CStr(Session("ACRONYM"))
                Session("ACRONYM") = Nothing
                Dim ScriptString As String = "<script language=javascript>document.getElementById('btnGetIt').click();</script>"
                RegisterStartupScript("getAcronym", ScriptString)
            Else
                ProcBtnUp()
                Session("BtnTriggered") = "BtnParent"
            End If

        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnIsProcessMsg = False
            Dim StrMsgValue As String = HdnErrMsgvalue.Value
            Dim ArrMsg() As String

            ' A "Y" answer to a message that holds a BRExceptions type allows the override and
            ' reruns the previous toolbar action.
            If StrMsgValue = "Y" And Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' After a failed menu check in Page_Load, the answer goes up. It marks BtnUp for
                ' child pages, clears the flag and empties this page's stored EntColl and Dsflds.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim StrPageName As String = CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2))
                    Session(StrPageName & "EntColl") = Nothing
                    Session(StrPageName & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                    ' The stored value is split on "#"; for example "True#TXTAcctID" gives two
                    ' parts, so IsFromEvent becomes "True" and the focus moves to TXTAcctID.
                    ArrMsg = ViewState("IsFromEvent").Split("#")
                    Select Case ArrMsg.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = ArrMsg(0)
                        Case 2
                            ViewState("IsFromEvent") = ArrMsg(0)
                            Me.SetFocus(ArrMsg(1))
                    End Select
                End If


                ' For a message that did not come from a control event, a "C" action with a
                ' Process message either cancels on an "N" answer or, when the page has a child
                ' page, sets the previous action to "M". The previous action is then made current
                ' in the operation tag and in ToolTxt.
                If ViewState("IsFromEvent") <> "True" Then

                    If ToolTxt.Value = "C" Then
                        If Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrMsgValue = "N" Then
                                blnIsProcessMsg = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnIsProcessMsg Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V" And ViewState("PreTBAction") = "V") Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                        FnToolbarActions(CStr(ViewState("PreTBAction")), True)
                    End If
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    ToolTxt.Value = CStr(ViewState("PreTBAction"))
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A message from a control event leaves the screen as it is and only resets
                    ' the flag, so the next message is not taken as an event message.
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' The fields are cleared at the end of each request; assigning Nothing to the Boolean
            ' fields sets them to False.
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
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
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub TXTAcctID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Try
            Dim objRtnVal As Object
            Dim StrJS As String
            ' This follows the same pattern as btnHidden_ServerClick, with TXTAcctID as the focus
            ' target when a message is shown.
            DirectCast(TXTAcctID, WebControl).Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            objRtnVal = FnUIEventRtnFuncs("TXTAcctID", "TextChanged")

            If objRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            If Not FnRtnColValue("evOMSplValue") = "" Then
                StrJS = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTAcctID", StrJS)
            End If

            Dim ScriptString As String
            Dim StrScriptShowPending As String

            ' After a successful check, a script runs the appropriation for TTBIntAcctTxn in the
            ' browser, and the entered account id is passed to that control.
            ScriptString = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", ScriptString)

            TTBIntAcctTxn.GetAcctID = CType(TXTAcctID, TextBox).Text.ToString

            ' The pending-details script is added only when the control reports ShowPending as
            ' "Y".
            If TTBIntAcctTxn.ShowPending = "Y" Then
                StrScriptShowPending = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", StrScriptShowPending)
            End If
            Me.SetFocus("TXTAcctID")

        Catch ex As Exception
            'Handle the Error Here
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
End Class
