' Runs the page lifecycle of an ASP.NET Web Forms screen and the server handlers of its hidden
' buttons. Page_Load checks the session user and the menu option first. On a first request it
' builds the screen state (dataset, caption XML, schema, combo, child-page actions); on a postback
' it restores that state from ViewState and session. It then writes the entity collection and
' dataset back to storage. When Page_Load sets blnSkipPostBackEvents, RaisePostBackEvent drops the
' posted control event, so button handlers run only after a load that passed its checks. Every
' handler publishes any exception, stores a message in session and redirects to a shared error
' page.
Imports System.Data
Imports WELNONOFRW.FRW
Imports TTDateWeb
Imports System.Web.UI
Imports System.Xml


Partial Public Class UL_ShareOpening_Add

    Inherits System.Web.UI.Page

#Region "Page Events"

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            ' Err.Number and Err.Description are filled from the caught exception; strlang chooses
            ' the language of the stored message.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Check if already logged in
            If Session("evUsrId") = "" Then
                ' VB compares a Nothing session value as equal to "", so a missing user id also
                ' lands here. The login jump is done by client script, and the skip flag stops any
                ' posted button event from running for this request.
                Dim strIsLogin As String
                strIsLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strIsLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' IsChildPage survives postbacks only through ViewState, so the first-request path
                ' must have stored it before any postback can read it.
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            ' The session id is the unique key passed to the menu check and the audit call below.
            Session("UNQID") = Session.SessionID

            '''Checking for Menu Option.
            Dim StrChkMenuErr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Element 0 equal to "-1" means the menu option is valid; any other value is a failure
            ' whose text is in element 1. The IsFromPostBack flag means the first failure shows
            ' the message page, and a later failing request calls ProcBtnUp instead. Either way
            ' the load stops before state is stored back.
            If StrChkMenuErr(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                Me.ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrChkMenuErr(1)
                FnShowMsgPage("PB", False)          '''Showing Error Msgs from Function which checks Menu Option(Like Conversion Error, Audit trial Error & Session Verification)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            '''Initialising Session variables from hidden button sever click event.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                ' evScrType is consumed once: it is copied to ViewState and the hidden field, then
                ' blanked so a later request does not apply it again. Whitespace-only values are
                ' ignored.
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            ''Assgn Value to Variables
            GetEntColFrmStorage()
            ProcRefreshSessions()

            '''Assigning Parent page value to Business object Properties for Session Verification.
            FnAsgnPrntValToOMProp()

            '''control intialization
            '''Calling XOM for inserting the Error msg and getting the Dataset.

            If Not IsPostBack Then
                ' Both buttons start hidden; one of them is shown again at 135 or 140, unless the
                ' operation tag starts with "V".
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' A tag starting with "V" reloads dataset fields from session; any other tag
                ' builds a fresh dataset and entity variables.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As New XmlDocument
                ' LoadXml throws on a malformed caption string, which sends the request to the
                ' catch block. The edited InnerXml is kept in ViewState so postbacks at 153 reuse
                ' it without rebuilding it.
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                ' The dataset schema is saved the same way and restored at 152.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                ' The audit entry is written only on a first request, dated with today's date in
                ' Global_asax.DateFormat.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOCyID, "CY")

                TTBCusShrOpening.Language = Session("evUsrBrwLang")


                ''''Setting value to Dataset
                FnAssignToDataset()
                ' This runs after FnAssignToDataset, so the hidden XML reflects the values just
                ' assigned.
                Hdnxml.Value = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)

                '''''Code for the viewing the all previous values of the data table  
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                '''''For the Child Page Actions
                '''''Calling Child Page through Hidden Button
                If Session("BtnTriggered") IsNot Nothing Then
                    ' The flag is removed before acting on it, so only one load handles it.
                    ' BtnParent_ServerClick sets the "BtnParent" value, but this branch reads it
                    ' only on a non-postback request.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The key is screen id plus "PrntTlBarAXN". An empty value ends the load
                        ' here and also skips the store-back at 159.
                        Dim retValue As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If retValue = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", retValue, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen-specific dataset is staged in Session("Dsflds"). After the
                        ' toolbar action it is copied into dsFlds and removed, and FnRetriveFromDs
                        ' runs again on the result.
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
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        Dim retValue As String = FnCallInitPage()
                        ' A return of "0" ends the load and skips the store-back at 159 and 160.
                        If retValue = "0" Then Exit Sub
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' The cancel action runs only when the toolbar value is blank or "Z".
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()    '''Wiil give Cancel Action in the Web Page Load Only.........
                        End If
                        Dim retValue As String = FnCallInitPage()
                        If retValue = "0" Then Exit Sub
                    End If
                End If

            Else
                ' Postback path: captions and schema come back from ViewState instead of being
                ' rebuilt.
                FnLoadBsnsOptns()
                FnFormDenomXML(TTBCusShrOpening, Nothing)
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every load that reaches this point writes the collection and dataset back; each
            ' earlier Exit Sub skips this.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' A new page instance is created per request, so this flag starts False on every request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Button ServerClick handlers are dispatched from here after Load. Returning early means
        ' no handler runs for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrScript As String
            ' ScrId, the second value of the hidden query-string field, prefixes the per-screen
            ' session keys.
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Not IsPostBack) Then
                ' PreRender runs after Load, so Page_Load at 118 has already read PrntTlBarAXN
                ' before these first-load leftovers are cleared.
                If Session(ScrId & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(ScrId & "PrntTlBarAXN")
                If Session(ScrId & "CALLED") IsNot Nothing Then Session.Remove(ScrId & "CALLED")
            End If
            ''''Executing ExecuteTask
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            ' fnOnProcessEnd is registered on every render that reaches here, matching the
            ' fnOnProcessStart attribute added in btnHidden_ServerClick.
            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Button Hidden"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The trimmed toolbar value selects the action, and FnCallAppropriation follows it.
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            '''Calling the Ue Event Handler 
            Dim sFuncRtn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            '''Checking the Event Rules Return Value 
            If sFuncRtn <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strEvMsgValue As String
                strEvMsgValue = FnRtnColValue("evOMSplValue")
                ' A non-empty evOMSplValue is registered as a startup script exactly as it stands.
                RegisterStartupScript("btnHidden", strEvMsgValue)
            End If
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden value of "1" resets both toolbar fields to "Z" and restores the previous
            ' action. Any other value runs the GHU toolbar action with the trimmed toolbar value.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
                FnCallAppropriation()
            End If
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is set after ProcBtnUp, so a later first-request load takes the parent
            ' branch at 115.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
