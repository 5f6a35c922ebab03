' Runs the page lifecycle and the server-side clicks of hidden buttons that the client script
' posts for this agent-creation form. On every request Page_Load checks for a logged-in user and a
' valid menu, then reloads the stored entity collection and field dataset. On a first request it
' also builds captions, schema, combos and toolbar state. On a postback it restores caption and
' schema from view state. Completed loads write collection and dataset back to storage. View state
' keys such as IsFromPostBack, IsFromEvent and PreTBAction carry the state of a shown message into
' btnHdnErrMsg_ServerClick on the next request, and blnSkipPostBackEvents lets Page_Load stop
' RaisePostBackEvent from running any click handler.
#Region "Imports"

Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTDateWeb

#End Region


Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

#Region "Local Variable Declaration"

    ''' <summary>
    ''' Drop-downs handled here besides the designer controls; the four combos below are filled from
    ''' their list keys on the first request only and keep their items through view state.
    ''' </summary>
    Protected WithEvents CBOResidential As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOAddressproof As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTDSApplic As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOGSTApplic As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDBuilder As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTResid As System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' Reset to False on every request because the page object is new each time. Page_Load sets it
    ''' when there is no user or the menu check fails, and RaisePostBackEvent reads it afterwards.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False

#End Region

#Region "PAGE EVENTS"

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init

        Try
            InitializeComponent()

        Catch ex As Exception
            ' Every handler in this class uses this pattern: publish the exception, store a
            ' message built from the VB Err object and strlang under TTErrMsg, and redirect to the
            ' shared error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Session.Timeout is in minutes, so the client timer is set in milliseconds; a
            ' 20-minute session gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs.
            Dim strScript As String
            strScript = "<script language=javascript> " & _
                        "window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", strScript)

            Dim MnuValidReturn() As String

            ' Also true when the key is missing, because VB compares a Nothing session value as
            ' equal to an empty string.
            If (Session("evUsrId") = "") Then
                Dim strNewScript As String
                strNewScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strNewScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' IsChildPage is decided only on the first request, and postbacks read it back from
            ' view state, so it must already be stored there before any postback.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' The session ID is copied to UNQID on each request and passed as the first argument
            ' to the menu check and the audit call.
            Session("UNQID") = Session.SessionID

            ' Element 0 is "-1" when the page may be used; any other value means element 1 holds
            ' the message to show. Part 1 of the hidden query-string value is used here and in the
            ' audit, and part 2 as the prefix of per-form session keys.
            MnuValidReturn = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            '-- Page validity check 
            If MnuValidReturn(0) <> "-1" Then

                'Show the error message in the message Control
                'Used when the Scrip to produce error message redirects to the same page on which OM task exicution happens.
                'Like, for some actions page is redirected to itself and the error messages comes from the DAL and the script.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ' IsFromPostBack is "True" here only when the menu message was already shown
                    ' on an earlier request, so this time the page goes up instead of showing it
                    ' again.
                    ProcBtnUp()
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = MnuValidReturn(1)
                    FnShowMsgPage("PB", False)
                    ' The posted action is not run. The answer to this message posts
                    ' btnHdnErrMsg, whose handler still runs and clears the page's stored state.
                    blnSkipPostBackEvents = True
                End If
                ' Leaving here skips the storage writes at the end of the method.
                Exit Sub

            End If

            '-- Onetime activities 
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' The screen type is consumed once. It is copied to view state and the hidden
                ' field, and the session value is then cleared, so later requests rely on view
                ' state.
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            '-- Get the Collection from the Storage
            GetEntColFrmStorage()

            '-- Refresh Sessions if New tasks
            ProcRefreshSessions()

            '-- Page Load other than Postback
            If Not IsPostBack Then

                If Not (IsChildPage) Then
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False
                ' An operation tag that starts with "V" reuses the dataset already in session. Any
                ' other tag starts from a new dataset and fresh entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' ProcAsgnValToCaptn may change the caption XML. The XML is serialized back after
                ' that call, so objOMan and view state hold the changed form.
                StrXmlCaption = Me.FnXMLforCaption()

                Dim doc As New XmlDocument()
                doc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(doc)
                StrXmlCaption = doc.InnerXml()

                objOMan.ScrXmlCaption = StrXmlCaption

                ' Postbacks restore the caption and the schema from these view state copies
                ' instead of rebuilding them.
                Me.ViewState("StrXmlCaption") = StrXmlCaption


                'Fix for the TTS-577
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Writes a PageLoad audit row for the screen, stamped with today's date in the
                ' application date format.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                'Combo Constructor Calls...If Has Any
                FnFillcombo(Me.CBOAgentStatus, "DSAStatus")
                FnFillcombo(Me.CBOResidential, "DSAResiPrf")
                FnFillcombo(Me.CBOAddressproof, "DSAAddrPrf")
                FnFillcombo(Me.CBOTDSApplic, "DSATDS")
                FnFillcombo(Me.CBOGSTApplic, "DSAGST")

                'Fix for the mantis-chg#154
                If IsDate(TTDJoinDate.Text) Then TTDJoinDate.Text = Format(CDate(TTDJoinDate.Text), Global_asax.DateFormat)
                If IsDate(TTDTxnDate.Text) Then TTDTxnDate.Text = Format(CDate(TTDTxnDate.Text), Global_asax.DateFormat)

                '----------- Call Page Specific View Mode Action -------------
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                '--Getit button handling
                If Not (Session("BtnTriggered") Is Nothing) Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrPrntTlBarAXN As String
                        ' This is the toolbar action saved under this form's session prefix.
                        ' PreRender removes the key at the end of this request.
                        StrPrntTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrPrntTlBarAXN = "" Then
                            ' With no saved action the load ends here, so this path does not write
                            ' the collection or dataset back.
                            Exit Sub
                        Else
                            FnChangeColValues("evOprtnTag", StrPrntTlBarAXN, False)
                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            ' Session("Dsflds") holds the stored dataset while FnExecuteTask and
                            ' FnToolbarActions run. dsFlds is then taken back from it, the key is
                            ' removed, and the form is refilled from that dataset.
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
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    ' A child page shows BtnParent and rebuilds its dataset from session
                    ' variables. A top-level page shows BtnClose, and a toolbar value of "Z" or
                    ' empty runs the cancel action.
                    If (IsChildPage) Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    '/---- Function to load the Method Initially ----/'
                    Dim objRtnVal
                    objRtnVal = FnPageInitFuncs()
                    ' Any result other than "-1" means a message must be shown. IsFromPostBack is
                    ' set so the answer is handled by btnHdnErrMsg_ServerClick, and the storage
                    ' writes are skipped.
                    If objRtnVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    'Common to all
                    FnRetriveFromDs()

                    ' Prefixes the current toolbar code and "#"; for example, ToolTxt "A" with an
                    ' existing value "M" gives "A#M".
                    HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

                    ' Keeps the first request's task group as the default for later requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")

                End If

            Else
                ' Caption and schema come back from view state first, so runtime caption values
                ' survive before storage is reloaded.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema") ' added for viewstate fix type 03
                StrXmlCaption = Me.ViewState("StrXmlCaption") ' added for viewstate fix type 03


                '** This is used to avoid erasing the runtime values of caption when the postback occurs.
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every load that runs to the end saves the collection and the dataset here, so the
            ' click handlers that run after Load can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' ASP.NET calls this after Load to dispatch the posted control's event. Returning early means
    ''' no click handler runs for this request.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then
            Exit Sub
        End If
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

        Try
            Dim StrScript As String
            Dim StrActFormId As String
            StrActFormId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not IsPostBack Then
                ' On a first request, the per-form PrntTlBarAXN and CALLED keys used during Load
                ' are removed, so a later fresh load does not replay them.
                If Not Session(StrActFormId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrActFormId & "PrntTlBarAXN")
                End If
                If Not Session(StrActFormId & "CALLED") Is Nothing Then
                    Session.Remove(StrActFormId & "CALLED")
                End If
            End If

            '-- Register the Execute Task Script - used to execute the OM ExecuteTask Method
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            ' A task group left in view state by Load or a handler is registered again as a
            ' startup task on each render.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            '-- Add the Sccript for Process end
            StrScript = "<script language=JavaScript>"
            ' The pieces join into one complete script element that calls fnOnProcessEnd,
            ' registered last on every render.
            StrScript += "fnOnProcessEnd();<"
            StrScript += "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick

        Try
            ' The trimmed toolbar code is passed with False, whereas the parent replay in
            ' Page_Load passes True.
            FnToolbarActions(ToolTxt.Value.Trim, False)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick

        Try
            ' Adds an OnServerClick attribute to the control's rendered markup; the server-side
            ' handling below does not depend on it.
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim FuncRet
            FuncRet = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            ' When the UI event function returns anything other than "-1", a message is shown.
            ' IsFromEvent is set to "True#btnHidden" so the answer can restore focus to this
            ' button.
            If FuncRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else

                '*****Retrieving facility values from the dataset and load to the form
                FnRetriveFromDs()

                'This function updating the facility values (single value attributes) to the class variable (Javascript & user defined attributes) 
                FnAssgnSessValFrmOM()

                Dim strSplValue As String

                ' Any special value left by the task is registered unchanged as a startup script.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strSplValue = FnRtnColValue("evOMSplValue")

                    RegisterStartupScript("btnHidden", strSplValue)
                End If

            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick

        Try
            ' A hidden message value of "1" resets both toolbar fields to "Z" and returns to the
            ' previous toolbar action instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick

        Try
            ProcBtnUp()
            ' Set after ProcBtnUp so that the next first-request load of this page replays the
            ' parent toolbar action.
            Session("BtnTriggered") = "BtnParent"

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

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick

        Try
            FnGetIt()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick

        Try
            Dim blnIsBREXP As Boolean = False
            Dim ErrVal As String
            ErrVal = HdnErrMsgvalue.Value

            ' A "Y" answer to a message containing BRExceptions allows override, restores the
            ' previous operation tag and runs the toolbar action again. The hidden answer is then
            ' cleared.
            If ErrVal = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", CType(Me.ViewState("PreTBAction"), String), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            Else
                ' This answers the message shown by Page_Load. The page goes up, a child page
                ' flags the up move for its next load, and the form's stored collection and
                ' dataset are cleared.
                If (Me.ViewState("IsFromPostBack") = "True") Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"

                    'Fix for TTS-805 Retain the child page -- Date 06-02-2013
                    Dim StrActFormId As String
                    StrActFormId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrActFormId & "EntColl") = Nothing
                    Session(StrActFormId & "Dsflds") = Nothing
                    Exit Sub

                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    Dim SplitString() As String
                    ' For example, "True#btnHidden" splits into "True" and "btnHidden".
                    ' IsFromEvent becomes "True" and focus returns to btnHidden.
                    SplitString = Me.ViewState("IsFromEvent").Split("#")

                    Select Case SplitString.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = SplitString(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = SplitString(0)
                            SetFocus(SplitString(1))
                    End Select

                End If

                If Me.ViewState("IsFromEvent") <> "True" Then

                    ' For a "C" action with a Process message, the answer "N" leads to cancel. Any
                    ' other answer on a page with a child keeps the current tag and makes "M" the
                    ' action to return to.
                    If ToolTxt.Value = "C" Then

                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If ErrVal = "N" Then
                                blnIsBREXP = True
                            Else
                                If blnHasChildPage Then
                                    Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    Me.ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    If blnIsBREXP Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    Else
                        ' When both the screen type and the action to return to are "V", the
                        ' action is switched to "Z" and run before returning.
                        If StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                            Me.ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                            FnToolbarActions(Me.ViewState("PreTBAction"), True)
                        End If

                    End If
                    ' The operation tag and the toolbar field are both set to the chosen previous
                    ' action before the form is marked modified and returns to it.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                    ToolTxt.Value = Me.ViewState("PreTBAction")

                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A message raised by a UI event needs no further action, so the flag is reset
                    ' and the handler stops.
                    Me.ViewState("IsFromEvent") = "False"
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload

        Try
            ' Drops this request's references at the end of the request. Anything needed later
            ' must already be stored in view state or session.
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

#End Region

End Class
