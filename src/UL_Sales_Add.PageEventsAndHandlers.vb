' Runs the page lifecycle and the server-side button and textbox events for a data-entry screen,
' working around a shared field dataset (dsFlds), an entity collection and the toolbar state. On a
' first load it checks the session and menu access, builds the dataset, caption XML and schema,
' and keeps the XML and schema in ViewState. On a postback it reads them back from ViewState and
' reloads the dataset and entity collection from storage. Events are suppressed through
' blnSkipPostBackEvents when the load ends early. Session keys prefixed with the screen id carry
' state between parent and child screens. Every handler publishes its exception and redirects to
' the common error page.
Imports System.Web.UI
Imports System.Data
Imports System.Xml
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.clsUIFunctions

Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

#End Region

    ''' <summary>
    ''' The order matters: the session check and menu validation run before any data is restored, so
    ''' a request that fails them never touches the dataset. The shared state is saved back at the
    ''' end only when no earlier Exit Sub was taken.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SessionExpScript As String
        Dim StrArrVldData() As String
        Dim StrLogin As String
        Try
            ' Session.Timeout is in minutes and setTimeout expects milliseconds, so a 20-minute
            ' timeout gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs in the
            ' browser.
            SessionExpScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", SessionExpScript)
            ' With no user id in the session, the browser is sent to the login page and the flag
            ' stops any control events from running on this request.
            If Session("evUsrId") = "" Then
                StrLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postbacks the child-page flag comes from ViewState, so the page keeps its
                ' first-load value and does not work it out again.
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            'This is to capture Each Seeion Object ID
            Session("UNQID") = Session.SessionID
            ' The second part of the hidden query-string value is used as the screen id here. The
            ' same value prefixes the Session keys used later, such as PrntTlBarAXN, Dsflds and
            ' EntColl.
            StrArrVldData = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Any first element other than "-1" means validation returned a message. On the first
            ' pass the message page is shown and IsFromPostBack is set. If the flag is already
            ' "True", the page goes straight back up through ProcBtnUp.
            If StrArrVldData(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub

                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrArrVldData(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' A screen type passed in the session is consumed once: it is copied to ViewState and
            ' the hidden field, then cleared, so it applies only to this load.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then

                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" loads the existing dataset from the session.
                ' Any other tag creates a fresh dataset and entity values.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is run through ProcAsgnValToCaptn. The result, with the dataset
                ' schema, goes to objOMan and ViewState so postbacks can restore both without
                ' rebuilding them.
                Dim StrXmlDoc As New XmlDocument
                StrXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(StrXmlDoc)
                StrXmlCaption = StrXmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOCyID, "cy")
                TTBIntAcctTxn.Language = Session("evUsrBrwLang")
                TXTAcctID.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is set by BtnParent_ServerClick or btnHdnErrMsg_ServerClick on an
                ' earlier request and is read here on the next fresh load, so it is removed before
                ' acting to stop it firing twice.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is stored under the screen id prefix. If it is
                        ' empty, the load stops here, before the shared state is saved at the end
                        ' of the method.
                        Dim StrOprtnTag As String = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        If StrOprtnTag = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrOprtnTag, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen-keyed dataset is copied to the generic Dsflds key so that it
                        ' survives FnExecuteTask and the toolbar action. It is then read back into
                        ' dsFlds and the generic key is removed.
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
                ' Outside view mode, a child page rebuilds its dataset from session variables. A
                ' top-level page shows Close and cancels when the toolbar holds "Z" or nothing.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True

                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then

                            ProcCancelAction()
                        End If
                    End If
                    Dim PageInitTemp As Object = FnPageInitFuncs()
                    ' Any result other than "-1" from the page-init functions means a message must
                    ' be shown. The load stops there, and IsFromPostBack is set so the message
                    ' reply takes the go-back path.
                    If PageInitTemp <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()

                    ' The current toolbar value is put in front of the previous contents with "#",
                    ' e.g. "M" and "A" give "M#A".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ' The first-load task group is kept as the default so later requests can tell
                    ' it apart from task groups set by events.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else

                ' On postbacks the cached caption XML and schema are given back to objOMan before
                ' the dataset and entity collection are restored, so the event handlers that run
                ' next see the first-load values.
                FnLoadBsnsOptns()
                FnFormDenomXML(TTBIntAcctTxn, Nothing)
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If
            ' The entity collection and dataset are written back on every path that reaches this
            ' point, so the next request sees this request's changes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Set in Page_Load when the session is missing or the menu check sends the page to a message.
    ''' It is read by RaisePostBackEvent.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' Returns without raising the event while the flag is set, so no button or textbox handler
    ''' runs after Page_Load has redirected or shown a message.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    ''' <summary>
    ''' Runs after all event handlers, so it can see any task group or scripts they registered.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strStartUpScriptt As String
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then


                ' On a fresh load the parent action and CALLED markers for this screen are
                ' removed, so they apply to a single load only.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(strScrId & "PrntTlBarAXN")

                If Not Session(strScrId & "CALLED") Is Nothing Then Session.Remove(strScrId & "CALLED")

            End If
            ' FnExecuteTask runs here only if no handler has already registered the ExecuteTask
            ' script during this request.
            If IsStartupScriptRegistered("ExecuteTask") = False Then

                FnExecuteTask(True)
            End If
            If Me.ViewState("OMTaskGroup") <> Nothing Then

                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If
            ' The pieces join into a complete script block that calls fnOnProcessEnd on the client
            ' once the page has rendered.
            strStartUpScriptt = "<script language=JavaScript>"
            strStartUpScriptt += "fnOnProcessEnd();<"
            strStartUpScriptt += "/script>"

            RegisterStartupScript("OnProcessEnd", strStartUpScriptt)
            ' When the GetIt box holds the same acronym as HDNQryVUAcronym, the stored acronym is
            ' cleared and the lookup runs.
            If Not txtGetIt.Value = "" And txtGetIt.Value = HDNQryVUAcronym.Value Then
                Session("ACRONYM") = Nothing
                FnGetIt()
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#Region "HTML Buttons"


    ''' <summary>
    ''' The toolbar button's value reaches the server through ToolTxt. The action is applied first,
    ''' then FnCallAppropriation runs.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    ''' <summary>
    ''' A result other than "-1" from the UI-event functions means a message is shown. IsFromEvent
    ''' is stored as "True#btnHidden" so the message reply can restore focus to this control.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim VarUIEvent As Object
        Dim JvscriptCall As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            VarUIEvent = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If VarUIEvent <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)

                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' Any evOMSplValue is registered as a startup script, so it runs in the browser after
            ' the response loads.
            If FnRtnColValue("evOMSplValue") <> "" Then
                JvscriptCall = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", JvscriptCall)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try


    End Sub


    ''' <summary>
    ''' A "1" in HdnErrMsgvalue resets both the current and previous toolbar values to "Z" and goes
    ''' back to the previous action. Otherwise the GHU toolbar action and FnCallAppropriation run.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)

                FnCallAppropriation()
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    ''' <summary>
    ''' When a stored acronym exists, it is put into the GetIt box and btnGetIt is clicked from the
    ''' client. Otherwise the page goes up and marks BtnParent, which Page_Load handles on the next
    ''' fresh load.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal Sender As System.Object, ByVal E As System.EventArgs) Handles BtnParent.ServerClick
        Try
            If Session("ACRONYM") <> Nothing Then
                txtGetIt.Value = Session("ACRONYM")
                Session("ACRONYM") = Nothing
                Dim strJS As String
                strJS = "<script language=javascript>document.getElementById('btnGetIt').click();</script>"
                RegisterStartupScript("getAcronym", strJS)
            Else

                ProcBtnUp()
                Session("BtnTriggered") = "BtnParent"
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    ''' <summary>
    ''' Handles the user's reply to a message page. There are three paths: override a business-rule
    ''' exception, go back after a failed load, or return to the previous toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnReturn As Boolean = False
            Dim StrVal As String = HdnErrMsgvalue.Value
            Dim StrMsg() As String
            ' "Y" on a message that contains BRExceptions allows the override, puts back the
            ' previous operation tag and runs the toolbar action again.
            If StrVal = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True

                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            ElseIf Me.ViewState("IsFromPostBack") = "True" Then

                ' After a message raised during load, the page goes up. For a child page BtnUp is
                ' marked, and the screen-keyed entity collection and dataset are cleared so the
                ' next load starts fresh.
                ProcBtnUp()

                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strScrId & "EntColl") = Nothing
                Session(strScrId & "Dsflds") = Nothing

                Exit Sub
            Else
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then

                    ' For example, "True#TXTAcctID" splits into "True" and "TXTAcctID": the flag
                    ' becomes "True" and focus goes back to that textbox.
                    StrMsg = (Me.ViewState("IsFromEvent")).Split("#")
                    Select Case StrMsg.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = StrMsg(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = StrMsg(0)
                            SetFocus(StrMsg(1))
                    End Select

                End If


                ' Only messages that did not come from a control event change the toolbar state.
                ' Event messages just reset the flag.
                If Me.ViewState("IsFromEvent") <> "True" Then

                    If ToolTxt.Value = "C" Then 'clicked delete then process btn is triggered and then error msg is clicked and modify is clicked then Old toobar action is activated and also in viewmode process button will be visible.

                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then

                            ' "N" on a Process message leads to a cancel. Otherwise, when the page
                            ' has a child page, the operation tag is saved and the previous action
                            ' becomes "M".
                            If StrVal = "N" Then

                                blnReturn = True

                            ElseIf blnHasChildPage = True Then

                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")

                                Me.ViewState("PreTBAction") = "M"

                            End If

                        End If


                    End If

                    FnRetriveFromDs()
                    If blnReturn = True Then

                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    Else

                        ' In a view-type screen whose previous action was "V", the action is reset
                        ' to "Z" and the toolbar is refreshed.
                        If StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then

                            Me.ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                            FnToolbarActions(Me.ViewState("PreTBAction"), True)
                        End If
                    End If
                    ' Whatever path ran above, the final PreTBAction becomes both the operation
                    ' tag and the toolbar value before the modify status and previous action are
                    ' restored.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If

            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Clears the page-level fields at the end of each request.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try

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
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

#Region "Textbox Events"


    ''' <summary>
    ''' Has the same message path as btnHidden_ServerClick. On success it also starts appropriation
    ''' on the client and passes the account id to TTBIntAcctTxn.
    ''' </summary>
    Private Sub TXTAcctID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Dim StartupScript, UIEventScript As String
        Dim VarUIEvent As Object
        Try
            TXTAcctID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            VarUIEvent = FnUIEventRtnFuncs("TXTAcctID", "TextChanged")

            If VarUIEvent <> "-1" Then

                Me.ViewState("IsFromEvent") = "True" & "#" & "TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                UIEventScript = FnRtnColValue("evOMSplValue")

                RegisterStartupScript("TXTAcctID", UIEventScript)
            End If

            StartupScript = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", StartupScript)
            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString()
            ' The pending-details script is registered only when the control reports ShowPending
            ' as "Y" after receiving the account id.
            If TTBIntAcctTxn.ShowPending = "Y" Then
                Dim StrPendScript As String
                StrPendScript = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", StrPendScript)
            End If
            ' Focus goes back to the account box after the automatic postback set up in Page_Load.
            SetFocus("TXTAcctID")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


#End Region

End Class
