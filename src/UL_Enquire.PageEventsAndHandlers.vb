' Runs the page lifecycle and button events for this enquiry screen. Page_Load checks the login
' and the menu authorisation first. On the first request it builds the entity collection, dataset,
' caption XML and schema. On postback it restores them from ViewState and session, then writes
' them back to storage so later handlers and requests see current values. Setting
' blnSkipPostBackEvents in Page_Load makes the RaisePostBackEvent override suppress every click
' handler for that request. PreRender registers the task scripts, and Unload drops every field
' reference.
Option Explicit On

Imports TTDateWeb
Imports WELNONOFRW.FRW.TTTranslate
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.SAM
Imports System.Xml
Imports System.Data

Imports System.Data.SqlClient
Imports WELNONOFRW.WELNONO.FRW.TTOM.TTTask

Imports System.Linq
Imports System.Xml.Linq
Imports WELNONOFRW.FRW




Partial Public Class UL_Enquire
Inherits System.Web.UI.Page

#Region "Global Declaration Of Variables"

    'Declared for storing XML's and DataSets


#End Region

#Region "Page_Load - Event "

    ''' <summary>
    ''' Runs before any control event. Later steps depend on the order here: the session and
    ''' authorisation checks come first, then initialisation or restoration, then the storage writes
    ''' near the end.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'gets the session time out value and adds a script for the session expiry
            Dim jsSessionExp As String
            ' Session.Timeout is in minutes, and setTimeout needs milliseconds. For example, a
            ' 20-minute timeout gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs on
            ' the client.
            jsSessionExp = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout) * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", jsSessionExp)

            'this if condition added to avoid automatic login after session expires and then relogin
            If Session("evUsrId") = "" Then
                Dim jsLogin As String
                jsLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", jsLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If


            ' Page fields are rebuilt on every request, and Page_Unload resets IsChildPage to
            ' False, so postbacks must read it back from ViewState.
            If IsPostBack = False Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If

            ' The session id becomes the unique id passed to the security and audit calls below.
            Session("UNQID") = Session.SessionID

            'To check the menu authorisation for the User Id
            Dim StrIsMnuValid() As String

            ' The returned array holds "-1" at index 0 when the menu is allowed; otherwise index 1
            ' holds the message text shown to the user.
            StrIsMnuValid = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)

            ' On the first denial a message page is shown and IsFromPostBack is marked "True". A
            ' later load that finds the mark goes straight up via ProcBtnUp;
            ' btnHdnErrMsg_ServerClick also reads the same mark.
            If StrIsMnuValid(0) <> "-1" Then
                If CStr(ViewState("IsFromPostBack")) = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrIsMnuValid(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            ' The screen type handed over through the session is consumed once: it is copied into
            ' ViewState and the hidden field, then blanked in the session.
            If (Session("evScrType")) <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                ViewState("ScrType") = (Trim(CStr(Session("evScrType"))))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If

            'Get the PageEntCol
            GetEntColFrmStorage()

            'To change the Page Mode from View to amend 
            ProcRefreshSessions()

            If IsPostBack = False Then
                If IsChildPage = False Then BtnParent.Visible = False 'Hide the Parent Button

                BtnClose.Visible = False

                ' An operation tag starting with "V" (view) reuses the dataset fields already in
                ' the session; any other tag builds a fresh dataset and entity variables.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' The caption XML is loaded, filled with values and serialised back. The caption
                ' and schema go into both objOMan and ViewState so the postback branch can restore
                ' them without rebuilding.
                StrXmlCaption = Me.FnXMLforCaption()

                Dim xmlDoc As XmlDocument = New XmlDocument
                xmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDoc)

                StrXmlCaption = xmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema

                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Call for inserting Page Load Function Details into Audit Table
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOPurpose, "AcctEnq")


                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by BtnParent_ServerClick or btnHdnErrMsg_ServerClick during
                ' an earlier request. It is removed here so it acts only once.
                If Session("BtnTriggered") IsNot Nothing Then

                    If CStr(Session("BtnTriggered")) = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf CStr(Session("BtnTriggered")) = "BtnParent" Or CStr(Session("BtnTriggered")) = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent's toolbar action is stored under a page-prefixed key. If it
                        ' is empty, the method exits before the storage writes and the grid hiding
                        ' at the end.
                        Dim StrPrntTlBarAXN As String = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        If StrPrntTlBarAXN = "" Then
                            Exit Sub
                        End If

                        ' Restores the parent's operation tag and the page-prefixed dataset, runs
                        ' the task, then replays the parent's toolbar action. dsFlds is then
                        ' reloaded from the session copy, and that copy is removed.
                        FnChangeColValues("evOprtnTag", StrPrntTlBarAXN, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)

                        FnRetriveFromDs()
                        ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                ' For non-view modes, a child page shows the Parent button and reloads its session
                ' values. A top-level page shows Close and cancels when the toolbar value is "Z"
                ' or empty.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else

                        'To Close the  Page , when the screens were opened in first level.
                        BtnClose.Visible = True

                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim oMsg As Object
                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page for the current mode letter and marks IsFromPostBack for the reply
                    ' handler.
                    oMsg = FnPageInitFuncs()
                    If oMsg <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' Prepends the current toolbar value and a "#" separator to whatever the
                    ' hidden field already holds; for example, "A" and "X" give "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")


                End If


            Else

                ' On postback the caption and schema come back from ViewState and are handed to
                ' objOMan before the entity collection and dataset are reloaded.
                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()

                GetDsfldsFrmSession()
            End If

            ' Saved on every request that reaches here, so the next request and other handlers
            ' work on the current entity collection and dataset.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            Grid_ECS.Visible = False

        Catch ex As Exception
            ' Any failure is published, turned into a translated message in the session, and sent
            ' to the shared error page. Every handler below follows the same pattern.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' ASP.NET calls this after Load, so a flag set in Page_Load is already in place. The field
    ''' starts False on each request because the page instance is new.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

#End Region

#Region "Page_PreRender - Event "

    ''' <summary>
    ''' On a first request this removes the parent-action and CALLED keys after Page_Load has
    ''' already read them, so they act only once.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            Dim StrClrPrnSession As String
            Dim StrScr As String

            StrClrPrnSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If IsPostBack = False Then
                If Session(StrClrPrnSession & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(StrClrPrnSession & "PrntTlBarAXN")
                If Session(StrClrPrnSession & "CALLED") IsNot Nothing Then Session.Remove(StrClrPrnSession & "CALLED")
            End If
            ' The task is executed here only if no "ExecuteTask" startup script was registered
            ' earlier in the request, which keeps it from running twice.
            If IsStartupScriptRegistered("ExecuteTask") = False Then FnExecuteTask(True)
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)

            End If
            ' fnOnProcessEnd is registered on every render that gets this far, after any OM task
            ' script.
            StrScr = "<script language=JavaScript>"
            StrScr = StrScr & "fnOnProcessEnd();<"
            StrScr = StrScr & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScr)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

#End Region

#Region "Toolbar Button Click Events - btnToolHidden_ServerClick"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' All toolbar buttons share this hidden button; the chosen action code arrives trimmed
            ' from ToolTxt.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "General Button Click Events - btnHidden_ServerClick"

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim objFuncOut As Object

            ' A return other than "-1" means the event failed. IsFromEvent then records
            ' "True#btnHidden", so the message reply handler can later put focus back on this
            ' button.
            objFuncOut = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objFuncOut <> "-1" Then
                ViewState("IsFromEvent") = "True#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)

                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            Dim strFinalString As String

            ' A non-empty evOMSplValue from the OM layer is sent to the browser as a startup
            ' script.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strFinalString = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strFinalString)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "GHU Button Click Events - btnGHUHidden_ServerClick"

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden value of "1" resets the toolbar to "Z" and returns to the previous toolbar
            ' action. Otherwise the GHU action runs with the trimmed toolbar code.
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

#End Region

#Region "Parent Button Click Events - BtnParent_ServerClick"

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' The flag set after ProcBtnUp tells the next Page_Load to restore the parent's state.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Parent Button Close Events - BtnClose_ServerClick"

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "GetIt Button Click Events - btnGetIt_ServerClick"

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Error Handler Button Click Events - Get and set the value for user selection - btnHdnErrMsg_ServerClick"

    ''' <summary>
    ''' Handles the user's answer to a shown message. If the answer is "Y" and the message is a
    ''' business-rule exception, the override is allowed and the previous toolbar action is
    ''' replayed.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim strSplitColln() As String
        Try
            'The Yes,No etc... selected by the user is obtained from the hidden field value
            'Yes=Y,No=N,Cancel=C and Ok=O and Reset=R

            ViewState("FLAG") = "1"


            Dim blnResult As Boolean = False
            Dim strMessageType As String
            strMessageType = HdnErrMsgvalue.Value

            If strMessageType = "Y" And Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            ' This path answers the authorisation or initialisation message. It goes up, flags a
            ' child page for BtnUp handling on the next load, and clears the page-prefixed
            ' storage.
            If CStr(ViewState("IsFromPostBack")) = "True" Then
                ProcBtnUp()

                If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"

                'Added to clean up session
                Dim strPageHdnVal As String
                strPageHdnVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strPageHdnVal & "EntColl") = Nothing
                Session(strPageHdnVal & "Dsflds") = Nothing

                Exit Sub
            End If

            If Not IsNothing(ViewState("IsFromEvent")) Then
                ' For example, "True#btnHidden" splits into two parts: IsFromEvent becomes "True"
                ' and focus moves to btnHidden. A value without "#" is kept as it is.
                strSplitColln = CType(ViewState("IsFromEvent"), String).Split(CChar("#"))

                Select Case strSplitColln.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strSplitColln(0)
                    Case 2
                        ViewState("IsFromEvent") = strSplitColln(0)
                        SetFocus(strSplitColln(1))
                End Select


            End If


            'If the error message physical table is deleted while the control is on optiupd screen, then
            'on OK hits for deleted error number, none of the checks needs to be made and the screen should
            'return to default mode. At this time VwState("IsFromEvent") will be 'True'. and hence igoring that
            'condition
            'Since the value of VwState("IsFromEvent") changes, we need to ignore the values "True#<CtrlName>"
            If CStr(ViewState("IsFromEvent")) <> "True" Then

                ' When cancelling after a Process message, "N" forces a cancel. Any other answer
                ' on a page with a child page keeps the current tag and sets the previous action
                ' to "M".
                If ToolTxt.Value = "C" Then
                    If Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strMessageType = "N" Then
                            blnResult = True
                        Else
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                End If


                FnRetriveFromDs()


                ' Either the forced cancel runs, or a view screen whose previous action was "V" is
                ' reset to "Z" and replayed.
                If blnResult = True Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                Else
                    If StrScrType = "V" And CStr(ViewState("PreTBAction")) = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                        FnToolbarActions(CStr(ViewState("PreTBAction")), True)
                    End If
                End If

                ' Both the operation tag and the toolbar value end up at the previous action
                ' before the page is restored to that mode.
                FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                ToolTxt.Value = CStr(ViewState("PreTBAction"))

                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                'This is required to set the value to "False", because the value "True" is not equal to "True#
                ViewState("IsFromEvent") = "False"
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Page_Unload- Event "

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Unload
        Try
            ' Drops references and resets flags so nothing carries over; the state needed later
            ' was already saved to ViewState and the session.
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
            IsChildPage = False
            blnHasChildPage = False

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
