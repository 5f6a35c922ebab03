' Runs the life cycle of an ASP.NET page that adds an investment record, and routes its
' hidden-button postbacks to the shared screen framework. Page_Load first checks the session and
' the menu rights, then restores or builds the screen's entity collection and dataset fields
' (dsFlds). On a first request it also builds the caption XML and the schema, and replays a parent
' toolbar action when returning from a child page. On the way out it writes the entity collection
' and dataset fields back to storage, so the click handlers that run later see current state.
' Page_Load can set blnSkipPostBackEvents, which the RaisePostBackEvent override checks to
' suppress that request's button handler. PreRender then registers the client scripts that end
' processing, btnHdnErrMsg acts on the user's answer to a message page, and Unload clears the page
' fields.
#Region "Imports"
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper

#End Region
Partial Public Class UL_GOIInvestments_Add : Inherits System.Web.UI.Page

    '***********************************--- Start of Code for Error Messages ---***********************************
    '***********************************--- End of Code for Error Messages ---***********************************

    '***********************************--- Start of Code for Audit Trial ---***********************************
    '***********************************--- End of Code for Audit Trial ---***********************************

    '***********************************--- Start of Code for Global ErrorHandling ---***********************************
    '***********************************--- End of Code for Global ErrorHandling ---***********************************


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Every handler here is wrapped the same way: any exception is published, a message built
        ' from it is stored in Session("TTErrMsg"), and the browser is redirected to the shared
        ' error page.
        Try
            Dim StrScr As String
            Dim strMnuSecurity() As String
            ' Session.Timeout is in minutes, so multiplying by 60 and 1000 gives milliseconds for
            ' setTimeout. For example, a 20-minute timeout schedules FnSessionEnded after
            ' 1,200,000 ms, and the timer restarts with each round trip.
            StrScr = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrScr)

            ' A missing user id also takes this branch, because VB compares Nothing as equal to
            ' "". The browser is sent to login, and the skip flag stops the clicked control's
            ' handler, which would otherwise run with no state loaded.
            If Session("evUsrId") = "" Then
                Dim StrSessionExp As String
                StrSessionExp = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrSessionExp)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' IsChildPage is only worked out on the first request; postbacks read it back from
            ' ViewState, so it must have been stored there by then.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID
            ' Element 0 of the result is "-1" when the menu is valid for this user, branch and job
            ' role; any other value means element 1 carries the message to show.
            strMnuSecurity = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' When rights fail, the first pass shows the message page and marks IsFromPostBack. A
            ' later pass, or btnHdnErrMsg, then goes up a level through ProcBtnUp instead of
            ' showing the message again. Both paths skip the rest of the load.
            If strMnuSecurity(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strMnuSecurity(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            ' evScrType is a one-shot hand-off: it is copied to ViewState and the hidden field,
            ' then cleared so a later screen does not inherit it.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            ' These run on every request that passes the rights check, before the first-load
            ' branch reads column values such as evOprtnTag.
            GetEntColFrmStorage()
            ProcRefreshSessions()
            '------------------- Load the Dataset Fields, to know the Structure of the Page
            If Not IsPostBack Then
                If Not (IsChildPage) Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" (view) takes its dataset fields from session;
                ' any other mode builds a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is loaded into a DOM, values are assigned to it and it is
                ' serialized back. It is kept on objOMan and in ViewState so postbacks reuse it
                ' without rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As New XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                '***********************************--- Start of Code for Audit Trial ---***********************************
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema 'item 44
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                '***********************************--- End of Code for Audit Trial ---***********************************
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                Dim ObjDate1 As String
                Dim ObjDate2 As String
                Dim ObjDate3 As String

                ObjDate1 = Format(TTDDateIssue.Text, Global_asax.DateFormat)
                ObjDate2 = Format(TTDDatePurchase.Text, Global_asax.DateFormat)
                ObjDate3 = Format(TTDDateMaturity.Text, Global_asax.DateFormat)

                ' This check runs after the audit insert, so view mode is also audited as a page
                ' load.
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                '-------Getit screen V mode we can able to invoke the child screen through the fnGetit func
                If Not (Session("BtnTriggered") Is Nothing) Then
                    If (Session("BtnTriggered") = "btnGetIt") Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent") Or (Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs") 'Item 18
                        Dim PrntTlBarAXN As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' An empty parent action means there is nothing to restore, and the method
                        ' returns without the storage writes at its end.
                        If PrntTlBarAXN = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", PrntTlBarAXN, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The page-keyed dataset is parked in Session("Dsflds") while the task and
                        ' the parent's toolbar action replay; dsFlds is then taken back from that
                        ' slot, the slot is removed and the fields are re-read.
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
                ' In non-view modes a child page shows BtnParent and reloads from session
                ' variables. A top-level page shows BtnClose and cancels when the toolbar code is
                ' "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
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
                    Dim StrErrMsg
                    ' This local StrErrMsg hides the page field of the same name. "-1" means
                    ' initialization succeeded; otherwise the message page is shown for the
                    ' current mode letter, and IsFromPostBack makes the user's answer go up a
                    ' level.
                    StrErrMsg = FnPageInitFuncs()
                    '-------Scenario changes
                    If StrErrMsg <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar code is prefixed with "#"; for example, "A" on a
                        ' hidden value "X" gives "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If
                    '-------End of Scenario changes
                End If
            Else
                ' Postbacks skip all building and only restore the caption and schema from
                ' ViewState, plus the entity collection and fields from storage.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            'For BRExceptions
            AsgnEntColintoStorage()
            ' These writes run last, so any change made during load is in storage before
            ' RaisePostBackEvent calls a button handler.
            AsgnDsfldsintoSession()

        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try

    End Sub

    ''' <summary>
    ''' Page_Load runs before RaisePostBackEvent, so setting this during load stops the clicked
    ''' control's server handler for the request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrScript As String
            ' Part 2 of the hidden query value is the prefix for the page's session keys, such as
            ' PrntTlBarAXN, CALLED, EntColl and Dsflds.
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On a first request these keys are dropped at render, after Page_Load has already
            ' read PrntTlBarAXN, so they cannot leak into a later load.
            If Not IsPostBack Then
                If Not (Session(StrKey + "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(StrKey & "PrntTlBarAXN")
                End If
                If Not (Session(StrKey + "CALLED") Is Nothing) Then
                    Session.Remove(StrKey & "CALLED")
                End If
            End If
            '*********************CALLING THE EXECUTE TASK IN PRE RENDER SEVENTH ITEM*********************STARTED
            If Not (IsStartupScriptRegistered("ExecuteTask")) Then
                FnExecuteTask(True)
            End If
            '*********************CALLING THE EXECUTE TASK IN PRE RENDER SEVENTH ITEM*********************ENDED
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            StrScript = "<script language=JavaScript>"
            ' The closing tag is built in two pieces; the registered script is "<script
            ' language=JavaScript>fnOnProcessEnd();</script>".
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar code is read from the hidden ToolTxt field and trimmed before dispatch.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim RetValue
            Dim strOMSplValue As String
            RetValue = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any value other than "-1" means a message was raised. IsFromEvent is stored as
            ' "True#btnHidden", which btnHdnErrMsg splits to reset the flag and return focus to
            ' btnHidden.
            If RetValue <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden" & ""
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() '32 for OnServerCLick from client
            ' A non-empty evOMSplValue is registered verbatim as a startup script under the key
            ' btnHidden.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMSplValue)
            End If

        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            'Item 14 BS Error message product start 
            If (HdnErrMsgvalue.Value = "1") Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is read by the next non-postback Page_Load, which replays the parent's
            ' stored toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub


    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' Page_Load also handles a "btnGetIt" value in Session("BtnTriggered") by calling
            ' FnGetItAction on the next first load.
            FnGetIt()
        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    '***********************************--- Start of Code for Global ErrorHandling ---***********************************
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        ' Handles the user's answer to a message page; which branch runs depends on the hidden
        ' status, the stored messages and the IsFromPostBack and IsFromEvent flags.
        Try
            '***********************************--- Start of Code for Error Messages ---***********************************
            Dim blnIsProcessError As Boolean = False
            Dim strHdnStatus, PageName As String
            Dim strMsgType() As String

            strHdnStatus = HdnErrMsgvalue.Value
            ' Answering "Y" to a business-rule exception allows override: the operation tag
            ' returns to PreTBAction, the toolbar action is replayed and the status is cleared.
            If strHdnStatus = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase(CStr("BRExceptions"))) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' IsFromPostBack is set when rights or initialization failed. The answer goes up a
                ' level, a child page flags BtnUp for its parent, and the page-keyed EntColl and
                ' Dsflds are emptied.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    'clear 'EntColl' and 'Dsflds' for user's 'NO' click response to 'TTCommitPageDetails.aspx'
                    PageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(PageName + "EntColl") = Nothing
                    Session(PageName + "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                    ' "True#btnHidden" splits into two parts: the flag becomes "True" and focus
                    ' moves to btnHidden. A value without "#" is kept as it is.
                    strMsgType = ViewState("IsFromEvent").Split("#")
                    Select Case strMsgType.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = strMsgType(0)
                        Case 2
                            ViewState("IsFromEvent") = strMsgType(0)
                            SetFocus(strMsgType(1))
                    End Select
                End If
                ' Only toolbar messages reach this branch. On a commit ("C") with Process
                ' messages, "N" marks a process error; otherwise a page with a child remembers its
                ' tag and returns to modify ("M").
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase(CStr("Process"))) Then
                            If strHdnStatus = "N" Then
                                blnIsProcessError = True
                            ElseIf blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = Me.FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If


                    FnRetriveFromDs()

                    ' A process error cancels with "Z"; a view screen whose previous action was
                    ' "V" also cancels. Afterwards, the tag and ToolTxt take PreTBAction before
                    ' the page returns to that action.
                    If (blnIsProcessError = True) Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V") And (ViewState("PreTBAction") = "V") Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        'Cancel action in View mode.
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                    '***********************************--- End of Code for Error Messages ---***********************************
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' An event message needs no toolbar change; the flag is reset so the next
                    ' message is handled as a toolbar response.
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Values needed on a later request were already saved to session or ViewState during
            ' load, so the fields can be cleared at the end of the request.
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
            '***********************************--- Start of Code for Global ErrorHandling ---***********************************

            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '***********************************--- End of Code for Global ErrorHandling ---***********************************
        End Try
    End Sub
    '***********************************--- End of Code for Global ErrorHandling ---***********************************

End Class
