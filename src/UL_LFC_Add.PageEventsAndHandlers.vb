' Drives the request lifecycle of a data-entry web form. Init sets up the designer components.
' Load checks the logged-in user and menu security, restores or initializes the page's column
' collection and field dataset, builds caption XML and schema on first load, fills drop-downs,
' normalizes date boxes and replays a pending parent-navigation action. PreRender registers client
' startup scripts, ending with a call to fnOnProcessEnd. Hidden-button click handlers route client
' toolbar and UI events into shared toolbar and event functions. State passes between requests
' through ViewState, Session keys prefixed by a value from HdnPageQryStrVal, and the
' blnSkipPostBackEvents flag that Load sets to suppress control events.
#Region "Imports Statements"
Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.Web.Caching
Imports System.Web.UI
Imports WELNONOFRW.FRW.TTErrorHandler
#End Region

Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch ex As Exception
            ' Every handler in this page uses the same error pattern: publish the exception, store
            ' a message built from the VB Err object in Session("TTErrMsg"), then redirect to the
            ' common error page.
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub

#Region "Generated Controls"

#End Region

#Region "Page Events"
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            'When Session time is ended then user will redirect to login screen
            Dim strSessExpScripts As String
            ' Converts the session timeout from minutes to milliseconds for the client timer; for
            ' example, a 20-minute timeout gives 20*60*1000 = 1,200,000 ms before FnSessionEnded
            ' runs.
            strSessExpScripts = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", strSessExpScripts)
            ' With no user id in session, the browser is sent to login by a startup script instead
            ' of a server redirect. Setting blnSkipPostBackEvents stops RaisePostBackEvent from
            ' running any clicked control's handler on this request.
            If Session("evUsrId") = "" Then
                Dim strScript As String
                strScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'To check the page is postback or not
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' The child-page flag is kept in ViewState between requests. CBool of a missing
                ' entry (Nothing) yields False.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If

            'Session Id formation to access dataset 
            Session("UNQID") = Session.SessionID

            'Calling Function for security validation 
            Dim StrArrSecure() As String
            ' The page identifier is taken from the first part of HdnPageQryStrVal. Element 0
            ' equal to "-1" means access is allowed; any other value is a failure, with element 1
            ' holding the message.
            StrArrSecure = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Not (StrArrSecure(0) = "-1") Then
                ' IsFromPostBack marks that the failure message page has already been shown once.
                ' The next postback moves up a level through ProcBtnUp instead of showing the
                ' message again.
                If CStr(ViewState("IsFromPostBack")) = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrArrSecure(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' The screen type is a one-shot Session value. It is copied into ViewState and the
            ' hidden field, then blanked so a later page load does not pick it up again.
            If Not Session("evScrType") Is Nothing And Not Trim(Session("evScrType")) = "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            ' ''Get the Page Column and Values collection object value from vS

            GetEntColFrmStorage()

            'Hidden variables to call refresh and get it sessions
            ProcRefreshSessions()

            ' This block runs only on first load. Postbacks skip to the Else branch, which
            ' restores the caption and schema saved in ViewState below.
            If Not IsPostBack Then

                'Taking Parent buttons false in child.
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" reloads the field dataset from session. Any
                ' other tag initializes a fresh dataset and entity variables. The same prefix
                ' later selects ProcViewPgOpenAction and skips the next-screen handling.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                'create XML for caption language
                StrXmlCaption = FnXMLforCaption()
                ' Loading the caption XML into a document lets ProcAsgnValToCaptn edit it in
                ' place. The edited text is then kept in objOMan and in ViewState for postbacks.
                Dim xmlDoc As New XmlDocument()
                xmlDoc.LoadXml(StrXmlCaption)

                'Assigning values in caption xml
                ProcAsgnValToCaptn(xmlDoc)

                StrXmlCaption = xmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                'create XML schema 
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Audit Trail For screen load
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                'Create and Select the DropDown list
                FnFillcombo(CBOLFCTyp, "LFCTyp")
                ' Date boxes are rewritten in Global_asax.DateFormat only when their text parses
                ' as a date. Text that does not parse, including empty text, is left unchanged.
                If IsDate(TTDLFCSancDt.Text) Then TTDLFCSancDt.Text = Format(CDate(TTDLFCSancDt.Text), Global_asax.DateFormat)

                FnFillcombo(CBOLFCBlk, "LFCBlk")
                If IsDate(TTDLFCBlkStDt.Text) Then TTDLFCBlkStDt.Text = Format(CDate(TTDLFCBlkStDt.Text), Global_asax.DateFormat)

                If IsDate(TTDLFCBlkEndDt.Text) Then TTDLFCBlkEndDt.Text = Format(CDate(TTDLFCBlkEndDt.Text), Global_asax.DateFormat)

                FnFillcombo(CBOLFCWthFam, "WthFamily")

                FnFillcombo(CBOLFCDomicPla, "WheRep")


                If IsDate(TTDLFCFrmDt.Text) Then TTDLFCFrmDt.Text = Format(CDate(TTDLFCFrmDt.Text), Global_asax.DateFormat)

                If IsDate(TTDLFCToDt.Text) Then TTDLFCToDt.Text = Format(CDate(TTDLFCToDt.Text), Global_asax.DateFormat)

                If IsDate(TTDLFCSurrDt.Text) Then TTDLFCSurrDt.Text = Format(CDate(TTDLFCSurrDt.Text), Global_asax.DateFormat)

                FnFillcombo(CBOLFCSurrLEvTyp, "LFCLvTyp")

                If IsDate(TTDLFCLevFrmDt.Text) Then TTDLFCLevFrmDt.Text = Format(CDate(TTDLFCLevFrmDt.Text), Global_asax.DateFormat)

                If IsDate(TTDLFCLevToDt.Text) Then TTDLFCLevToDt.Text = Format(CDate(TTDLFCLevToDt.Text), Global_asax.DateFormat)

                If IsDate(TTDLFCCarryDt.Text) Then TTDLFCCarryDt.Text = Format(CDate(TTDLFCCarryDt.Text), Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    'Assigning Field Access information to the controls
                    ProcViewPgOpenAction()
                End If
                
                ' Coding for check for toolbar actions from page saving into session
                If Not Session("BtnTriggered") Is Nothing Then
                    ' BtnTriggered is set by an earlier request, for example "BtnParent" by
                    ' BtnParent_ServerClick. It is removed before it is acted on, so each trigger
                    ' runs only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        'Calling for Get Button action
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp") Then
                        'Calling for up Button action
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        'Code to Navigate to up level
                        Dim strAction As String = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"), String)
                        ' With no saved parent toolbar action there is nothing to replay. This
                        ' Exit Sub also skips the storage write-back at the end of Load.
                        If strAction = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", strAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent's dataset is placed under the generic "Dsflds" key for the
                        ' task and toolbar calls that follow. It is read back into dsFlds and the
                        ' key removed afterwards.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        'Execute the Task based on the condition
                        'the task group collection should be filled for the current toolbar action
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"), String)
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If

                End If

                'Handling the Next Screen Actions
                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then

                    ' A child page shows the Up button and reloads its session variables. A
                    ' top-level page shows Close and runs the cancel action when the toolbar value
                    ' is "Z" or empty.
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

                    Dim strOK As Object = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page for the operation's first letter and marks IsFromPostBack for the next
                    ' request.
                    If Not strOK = "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prepends the current toolbar action to the hidden value with a "#"
                    ' separator. For example, "A" and "X" become "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' Keeps the first-load task group so it can be told apart from groups set by
                    ' later events.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else

                ' On postback the caption XML and schema come back from ViewState instead of being
                ' rebuilt, and objOMan gets them again.
                StrDetXmlSchema = CType(ViewState("StrDetXmlSchema"), String)
                StrXmlCaption = CType(ViewState("StrXmlCaption"), String)

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                ' Get the Page Column and Values collection object value from vS
                GetEntColFrmStorage()

                GetDsfldsFrmSession()
            End If

            ' Writes the column collection and dataset back at the end of every Load that reaches
            ' here, so event handlers and the next request see current values. The early Exit Sub
            ' paths skip this write-back.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Set by Load when the request must not reach control event handlers, such as on a missing
    ''' login or a security failure.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' When the flag is set, the base method is never called, so no server click handler on the
        ' page fires for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim strQryVal As String
        Dim strOnprosesscal As String
        Try
            strQryVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' On first load, this page's parent-action and CALLED keys are cleared after Load
                ' has used them, so they are not replayed on a later visit.
                If Not Session(strQryVal & "PrntTlBarAXN") Is Nothing Then Session.Remove(strQryVal & "PrntTlBarAXN")
                If Not Session(strQryVal & "CALLED") Is Nothing Then Session.Remove(strQryVal & "CALLED")
            End If

            ' FnExecuteTask(True) runs only when no "ExecuteTask" startup script has been
            ' registered during this request, so the task script is not emitted twice.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            'Starting of OnProcessEnd Code
            If ViewState("OMTaskGroup") <> Nothing Then

                ' Registers client start-up for the task group stored in ViewState, if any.
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If
            strOnprosesscal = "<script language=JavaScript>"
            ' The concatenated pieces form a complete script element calling fnOnProcessEnd. It is
            ' registered after the task scripts above.
            strOnprosesscal = strOnprosesscal & "fnOnProcessEnd();<"
            strOnprosesscal = strOnprosesscal & "/script>"

            'Call fnOnProcessEnd() method at the end of the process (PreRender Place)
            RegisterStartupScript("OnProcessEnd", strOnprosesscal)
            'Ending of OnProcessEnd Code

        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#End Region

#Region "Custom Methods"
    'To perform an action based on toolbar click (Fire the Callback function at Client side)

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar action code from the hidden field is trimmed and handed to the shared
            ' toolbar routine as a normal (non-replay) action.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim ErrNo As Object
            Dim strOMSplValue As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            'Call the UIEvent Function 
            ErrNo = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            'Check if Any UIEvent Function return value is error
            If Not ErrNo = "-1" Then
                ' On a failed UI event, IsFromEvent records the source control, the message page
                ' is shown and the task group is refreshed from dsFlds before leaving.
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                ' On success, the form is refreshed from the dataset and session values are taken
                ' from the object manager.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered verbatim as the startup script for this
                ' button.
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    strOMSplValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strOMSplValue)
                End If
            End If
        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'To perform an action based on toolbar click (Fire the Callback function at Client side)
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error flag of "1" resets both the current and previous toolbar values to "Z" and
            ' restores the previous toolbar state. Otherwise the trimmed action goes to the GHU
            ' toolbar routine.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    'event for Up Button 
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' After moving up, the flag tells the next first load (the BtnTriggered check in Load)
            ' to replay the parent's toolbar action.
            ProcBtnUp()
            'Code when the Up button is clicked on page other than GetIt Button
            Session("BtnTriggered") = "BtnParent"

        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    'event for back to parent Button 
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ' Closing the child screen is delegated entirely to ProcBtnClose.
            ProcBtnClose()
        Catch ex As Exception
            Exceptionmanager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


#End Region

End Class
