' Drives the page lifecycle and hidden-button postbacks for a director detail entry screen.
' Page_Load first checks the logged-in user and menu authorisation. On a first request it then
' builds the dataset, captions and schema, and replays any button action left in session. On
' postbacks it restores them from ViewState and storage instead. Both paths end by writing entity
' columns and the dataset back, so click handlers and later requests share that state. A skip flag
' set during load suppresses control events, and the hidden buttons route toolbar, OM and message
' replies into shared toolbar routines.
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.CUS.OM
Imports WELNONO.SAM
Imports TTtext.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Runs in a fixed order: session-expiry script, login check, child-page setup, menu
    ''' authorisation, screen type, entity restore and OM task registration, then either first-load
    ''' initialisation or postback restore. Any exception is published and the user is sent to the
    ''' error page.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            ' Session.Timeout is in minutes, so multiplying by 60 and 1000 gives milliseconds for
            ' setTimeout; a 20 minute timeout schedules FnSessionEnded after 1,200,000 ms.
            Dim StrScrSessionExp As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScrSessionExp)

            ' A missing or empty user id registers the login redirect script and sets the skip
            ' flag, so no button handler runs against an empty session.
            If Session("evUsrId") = "" Then
                Dim StrLoginJavaScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLoginJavaScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' The child-page flag is worked out only on the first request; postbacks read it back
            ' from ViewState.
            If IsPostBack = False Then
                ''Verifying whether the screen is oppened directly without parent dealfolio screen call''
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' The session ID serves as the unique id passed to the security and audit calls.
            Session("UNQID") = Session.SessionID
            ''Checking wether the Menu is authorised or not to execute by the User''
            Dim StrMnuAuth() As String
            ' The page id is the first part of the hidden query-string value. A first element of
            ' "-1" is treated as authorised; anything else shows the message carried in the second
            ' element.
            StrMnuAuth = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), CStr(FnDateTimeStamp(Global_asax.DateFormat)), Session("evBrId"), Session("evJobRole"), StrErrMsg)


            If StrMnuAuth(0) <> "-1" Then
                ' The first failure shows the message page and marks IsFromPostBack. A later
                ' request that still fails calls ProcBtnUp instead of showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrMnuAuth(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub

                End If
            End If


            ' A screen type handed over in session is moved into ViewState and the hidden field.
            ' It is then blanked in session, so it applies to this page instance only.
            If Session("evScrType") <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                Me.ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            GetEntColFrmStorage()

            ProcRefreshSessions()
            ' A saved OM task group is re-registered on every request, postbacks included.
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)

            If IsPostBack = False Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' Operation tags beginning with "V" load the existing dataset from session; any
                ' other tag starts a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' Caption XML is built, filled by ProcAsgnValToCaptn, then cached in the OM object
                ' and ViewState. The schema is cached the same way, so postbacks restore both
                ' without rebuilding them.
                StrXmlCaption = FnXMLforCaption()
                Dim xmlCaption As System.Xml.XmlDocument
                xmlCaption = New System.Xml.XmlDocument
                xmlCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlCaption)
                StrXmlCaption = xmlCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema


                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                Dim Dat As String
                Dat = CStr(Format(TTDDateofvalue.Text, Global_asax.DateFormat))

                ' Both id boxes post the page back as soon as their text changes.
                CType(TXTDirectorID, TextBox).AutoPostBack = True
                CType(TXTDirCustID, TextBox).AutoPostBack = True
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' A button recorded in session by an earlier request is replayed here once and
                ' removed, so it cannot fire twice.
                If Session("BtnTriggered") IsNot Nothing Then

                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' Session keys are prefixed with the second part of the hidden
                        ' query-string value. The toolbar action saved for the parent is restored
                        ' before the task runs.
                        FnChangeColValues("evOprtnTag", Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"), False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent's dataset is copied into the shared "Dsflds" slot before the
                        ' task and toolbar action run. The page dataset is then taken from that
                        ' slot and the slot is cleared.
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


                ' For non-view operations, a child page shows the Parent button and reloads
                ' session variables into a new dataset. A standalone page shows Close and cancels
                ' when the toolbar value is "Z" or empty.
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
                    Dim objRtnVal As Object
                    objRtnVal = FnPageInitFuncs()
                    ' "-1" means initialisation succeeded. Any other value shows the message page
                    ' and stops loading, and IsFromPostBack makes btnHdnErrMsg_ServerClick treat
                    ' the user's reply as a move up to the parent.
                    If objRtnVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                    End If
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' Postbacks take captions and schema from ViewState and reload entity columns and
                ' the dataset from storage.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If
            ' Saving at the end of every successful load keeps entity columns and the dataset
            ' available to the click handlers that run after Page_Load, and to the next request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            FnAsgnPrntValToOMProp()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

    ''' <summary>
    ''' Set by Page_Load on login or authorisation failure; RaisePostBackEvent reads it so no
    ''' control event fires on those requests.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' Leaving out the base call drops the postback event entirely, so none of the ServerClick
    ''' handlers below run while the flag is set.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try


            ' On a first request the page-prefixed parent toolbar action and call marker are
            ' removed here, after Page_Load has already used them.
            Dim strPageQryStrVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Session(strPageQryStrVal & "PrntTlBarAXN") IsNot Nothing Then
                    Session.Remove(strPageQryStrVal & "PrntTlBarAXN")
                End If
                'Ticket 14689 : When dealfolio was closed child dealfolio screen was reopened again

                If Session(strPageQryStrVal & "CALLED") IsNot Nothing Then
                    Session.Remove(strPageQryStrVal & "CALLED")
                End If
            End If

            ' FnExecuteTask(True) runs only when no "ExecuteTask" startup script has been
            ' registered earlier in this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            ' The pieces join into a script block that calls fnOnProcessEnd, registered on every
            ' request after all handlers have run.
            Dim OnProcessEndScrString As String
            OnProcessEndScrString = "<script language=JavaScript>"
            OnProcessEndScrString = OnProcessEndScrString & "fnOnProcessEnd();<"
            OnProcessEndScrString = OnProcessEndScrString & "/script>"
            RegisterStartupScript("OnProcessEnd", OnProcessEndScrString)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#Region "Hidden Button Events....... "
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try


            ' Passes the trimmed toolbar code with False; the replay paths in Page_Load and
            ' btnHdnErrMsg_ServerClick pass True.
            FnToolbarActions(ToolTxt.Value.Trim(), False)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '' The Easiest way to the call the OM Functionalities of the controls on the screen are
    '' made to call on this Hidden Button. 


    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try


            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim objRtnVal As Object
            ' On failure, IsFromEvent is stored as "True#btnHidden". When the user answers the
            ' message, btnHdnErrMsg_ServerClick splits it into "True" and "btnHidden" and moves
            ' focus to btnHidden. It then resets the flag to "False" without touching the dataset
            ' or toolbar.
            objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRtnVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                ' A non-empty evOMSplValue holds script text from the OM layer, which is
                ' registered as a startup script as it stands.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim StrSplScript As String
                    StrSplScript = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrSplScript)
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try


            ' A hidden value of "1" resets both toolbar fields to "Z" and restores the previous
            ' toolbar action; any other value passes the toolbar code to FnGHUToolBarAction.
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


            ProcBtnUp()
            ' The flag is left in session so the next non-postback load runs the BtnParent branch
            ' of Page_Load.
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

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try


            Dim strErrMsgVal As String
            strErrMsgVal = HdnErrMsgvalue.Value

            ' "Y" accepts the message with override allowed. The operation tag goes back to the
            ' action before the message, the toolbar action is re-run, and the reply is cleared.
            If strErrMsgVal = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""


            Else
                ' When the message came from Page_Load's authorisation or initialisation check,
                ' any other reply moves up to the parent. A child page also leaves BtnUp in
                ' session for the next fresh load to replay.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If

                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' "True#btnHidden" becomes "True" with focus on btnHidden; a value with no "#"
                    ' is kept unchanged.
                    Dim strEventNameArray() As String = Me.ViewState("IsFromEvent").Split("#")
                    If strEventNameArray.Length = 0 Then
                        Me.ViewState("IsFromEvent") = "False"
                    ElseIf strEventNameArray.Length = 1 Then
                        Me.ViewState("IsFromEvent") = strEventNameArray(0)
                    ElseIf strEventNameArray.Length = 2 Then
                        Me.ViewState("IsFromEvent") = strEventNameArray(0)
                        SetFocus(strEventNameArray(1))
                    End If
                End If

                ' Ordinary replies reread the dataset and reset the operation tag and toolbar to
                ' the action before the message. When toolbar "C" reported a Process message on a
                ' page with child pages, that action becomes "M" and the current tag is kept in
                ' OprtnTagTemp.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")

                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' Replies to an event message only clear the flag, leaving the dataset and
                    ' toolbar as they are.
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

End Class
