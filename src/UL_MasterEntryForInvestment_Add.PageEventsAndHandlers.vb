' Runs the page life cycle and server-side button handling for an investment master entry form.
' Page_Load checks the session login and the menu security. On the first request it then builds
' the record data, captions and schema and keeps them in ViewState; on postbacks it reloads them
' from ViewState and session storage. Unless it exits early, Page_Load writes the entity
' collection and dataset back to storage, so handlers later in the request see restored state. A
' skip flag set in Page_Load stops control events when the login or security check fails, and
' PreRender clears one-shot session keys and registers the closing scripts.
#Region " Imports "
 
Imports WELNONO.OM_CustInfo
Imports WELNONO.DL_CustInfo
Imports System.Data.SqlClient
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.SAM

Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml

Imports TTControlsWeb
Imports TTText
#End Region

Partial Public Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "
 
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init

        Try
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            InitializeComponent()
        Catch Ex As Exception
            ' Every handler in this class uses the same error path: publish the exception, build a
            ' message from the Err object that the Catch fills, store it in session and redirect
            ' to the shared error page.
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strScript As String
        Dim ArrRetVal() As String
        Dim strRegScript As String
        Try
            'Session Management and security

            strScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            ' The client timer fires when the session expires: Session.Timeout is in minutes, so
            ' 20 becomes 20 * 60 * 1000 = 1,200,000 milliseconds.
            RegisterStartupScript("SessionExp", strScript)
            ' A missing user id compares equal to an empty string in VB, so both cases send the
            ' browser to login. The skip flag stops control events, and Exit Sub also skips the
            ' storage write-back at the end.
            If Session("evUsrId") = "" Then
                strRegScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strRegScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' On postbacks IsChildPage comes only from ViewState, so it must have been stored
            ' there on the first request.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CType(ViewState("IsChildPage"), Boolean)
            End If

            ''Security Check

            Session("UNQID") = Session.SessionID

            ' The page id is the first part of the hidden query string value. Only a first element
            ' of "-1" lets processing continue.
            ArrRetVal = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' On the first failure the message in ArrRetVal(1) is shown and IsFromPostBack is set.
            ' If the check fails again after that, ProcBtnUp is called instead.
            ' btnHdnErrMsg_ServerClick also tests this same flag.
            If Not ArrRetVal(0) = "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                End If
                StrRtnErrMsg = ArrRetVal(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' The screen type in session is used once: it is copied to ViewState and the hidden
            ' field, then cleared so later requests don't apply it again.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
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
                ' Only an operation tag whose first character is "V" skips dataset initialisation
                ' and reads the record from session.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    'Populate New Record/Default Record/Existing Record
                    FnInitDataset()
                    procInitEntVar()
                Else
                    'Populate Newly Added Record
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                'We Need to Gather The Language Specific Captions for the Screen
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As XmlDocument

                'Create the XML Document
                docCaption = New XmlDocument()

                'Load the Xml
                docCaption.LoadXml(StrXmlCaption)

                'Assign the Captions to the Varialbles
                ProcAsgnValToCaptn(docCaption)
                ' The captions are serialised again after ProcAsgnValToCaptn, so any changes it
                ' made to the document reach objOMan and ViewState.
                StrXmlCaption = docCaption.InnerXml

                'Push the Values of ScrXmlCaption for Page Render through Internal Component
                objOMan.ScrXmlCaption = StrXmlCaption

                'Store the Values of ScrXmlCaption for Post Back Scenarios in ViewState
                ViewState("StrXmlCaption") = StrXmlCaption

                'We Need to Gather The Schema of The Entity Cols of the dsFlds dataset

                StrDetXmlSchema = dsFlds.GetXmlSchema

                'Push the Values of ScrXmlSchema for Page Render through Internal Component
                objOMan.ScrXmlSchema = StrDetXmlSchema

                'Store the Values of ScrXmlCaption for Post Back Scenarios in ViewState
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' One audit row per first load, stamped with today's date only, in the configured
                ' format.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                ' These four date boxes are reformatted into Global_asax.DateFormat only when
                ' their text parses as a date; other text is left as it is.
                If IsDate(TTDDateOfIssue.Text) Then TTDDateOfIssue.Text = Format(CDate(TTDDateOfIssue.Text), Global_asax.DateFormat)
                If IsDate(TTDDateOfPurchase.Text) Then TTDDateOfPurchase.Text = Format(CDate(TTDDateOfPurchase.Text), Global_asax.DateFormat)
                If IsDate(TTDTxnDate.Text) Then TTDTxnDate.Text = Format(CDate(TTDTxnDate.Text), Global_asax.DateFormat)
                If IsDate(TTDDateOfMaturity.Text) Then TTDDateOfMaturity.Text = Format(CDate(TTDDateOfMaturity.Text), Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()


                End If

                ' BtnTriggered is set on an earlier request by BtnParent_ServerClick or
                ' btnHdnErrMsg_ServerClick. It is removed before acting so the action runs only
                ' once.
                If Not (Session("BtnTriggered") Is Nothing) Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Dim strAxn As String
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        ' The parent toolbar action is stored under the screen id prefix. If it is
                        ' empty, Exit Sub also skips the storage write-back.
                        strAxn = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strAxn = "" Then Exit Sub

                        FnChangeColValues("evOprtnTag", strAxn, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is parked in Session("Dsflds") while the task
                        ' and toolbar action run. It is then put back into dsFlds, removed and
                        ' loaded into the controls again.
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

                ' Non-view operations: a child page shows Parent and re-reads its session values,
                ' while a top-level page shows Close and cancels when no toolbar action ("Z" or
                ' empty) is pending.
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

                    Dim objResult As Object
                    objResult = FnPageInitFuncs()
                    ' Any result other than "-1" shows the message page, keyed by the first
                    ' character of the operation tag, and exits before the write-back.
                    ' IsFromPostBack is set so the message-box handler takes its ProcBtnUp branch.
                    If objResult <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If


                    FnRetriveFromDs()

                    ' The current toolbar value is prepended: with ToolTxt "A" and a hidden value
                    ' "X", the result is "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")

                End If

            Else
                ' Captions and schema are built only on the first request, so postbacks must
                ' restore them from ViewState before objOMan renders.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Both the first-load and postback paths end here, saving state that the event
            ' handlers and the next request read.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Set by Page_Load when the login or security check fails; read by RaisePostBackEvent in the
    ''' same request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' When the flag is set, the base method is not called, so no button ServerClick handler runs
    ''' for this request.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
 

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

        Dim strScript As String
        Dim strScrId As String
        Try
            ' The second part of the hidden query string value is the screen id, used as a prefix
            ' for screen-scoped session keys.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' After Page_Load has used PrntTlBarAXN on a first request, it and CALLED are removed
            ' so a later load does not replay them.
            If Not IsPostBack Then
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' FnExecuteTask(True) runs only if nothing earlier in the request registered the
            ' "ExecuteTask" script.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            ' The three pieces join into "<script language=JavaScript>fnOnProcessEnd();</script>",
            ' registered on every render that reaches this point.
            strScript = "<script language=JavaScript>"
            strScript += "fnOnProcessEnd();<"
            strScript += "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)

        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#Region " Control Event Handlers "

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar code is trimmed; the False argument differs from the True passed by
            ' Page_Load and the message-box handler.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objResult As Object
        Dim OMSpCode As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' On a result other than "-1", "True#btnHidden" is stored. btnHdnErrMsg_ServerClick
            ' later splits it to reset the flag and return focus to btnHidden.
            If objResult <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            ' A non-empty evOMSplValue is registered as a startup script exactly as it is, under
            ' the key "btnHidden".
            If FnRtnColValue("evOMSplValue") <> "" Then
                OMSpCode = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", OMSpCode)

            End If

        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

   
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A message value of "1" resets both the current and previous toolbar codes to "Z"
            ' instead of running the lookup action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is set after ProcBtnUp returns and is read by Page_Load on a later
            ' first-request load.
            Session("BtnTriggered") = "BtnParent"
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnAction As Boolean = False
        Dim strErrType As String
        Dim strScrId As String
        Dim ArrEvents() As String
        Try
            strErrType = HdnErrMsgvalue.Value
            ' "Y" on a message list that holds BRExceptions allows an override: the previous
            ' operation tag is restored and the toolbar action is re-run with True.
            If strErrType = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True

                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"
                strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strScrId & "EntColl") = Nothing
                Session(strScrId & "Dsflds") = Nothing
                Exit Sub
            Else
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ArrEvents = ViewState("IsFromEvent").Split("#")
                    ' Split returns one part per "#"-separated piece: "True#btnHidden" gives two,
                    ' so the flag becomes "True" and focus moves to btnHidden. Three or more parts
                    ' leave the value unchanged.
                    Select Case ArrEvents.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = ArrEvents(0)
                        Case 2
                            ViewState("IsFromEvent") = ArrEvents(0)
                            SetFocus(ArrEvents(1))
                    End Select

                End If
                If ViewState("IsFromEvent") <> "True" Then 'Page Validation Check
                    ' For toolbar code "C" with a Process message, "N" marks the action for
                    ' cancel. Any other answer on a page with a child saves the operation tag and
                    ' sets the previous action to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strErrType = "N" Then
                                blnAction = True
                            Else
                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If

                    FnRetriveFromDs()
                    If blnAction Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    Else
                        'If form is opened as View then On OK return to view mode
                        If StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                            ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                            FnToolbarActions(ViewState("PreTBAction"), True)
                        End If
                    End If

                    ' The operation tag and ToolTxt are both set back to the previous action,
                    ' whichever branch above changed it.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    ' After an event-driven message the flag is cleared, so the next message runs
                    ' the validation path.
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

End Class
