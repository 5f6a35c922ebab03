' Drives the customer master screen through the page lifecycle. Page_Load checks the session user
' and menu rights, then restores entity collections and the field dataset from session or view
' state. On first load it builds caption XML, schema and defaults according to the operation tag;
' postbacks reload the saved caption and schema instead. The server-click handlers for the hidden
' toolbar, parent, close, Get It, message, address and image buttons hand off to toolbar and
' message routines shared across the class, and rights or session failures set
' blnSkipPostBackEvents so RaisePostBackEvent drops the pending click. PreRender runs queued tasks
' and registers the client end-of-process script, and Unload drops the page's object references.
#Region " Imports "
Imports System
Imports System.Resources
Imports System.ComponentModel
Imports System.Web.UI
Imports System.IO
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Convert
Imports System.Web.HttpContext
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.SAM
#End Region

Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

#Region "Page Load - Entry Point for Execution"

    ''' <summary>
    ''' Order matters here: the rights check runs before any entity state is restored, and
    ''' AsgnEntColintoStorage and AsgnDsfldsintoSession at the end write back whatever earlier steps
    ''' changed, so a step that alters entity values belongs before those two calls.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            'Restrict Session Time out
            Dim ScriptPopulate As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"

            RegisterStartupScript("SessionExp", ScriptPopulate) 'If Session("AlertValMsg") = "" sets Redirection path to UI_login.aspx 

            Dim strRtnValues() As String
            Dim strScript As String
            Dim objXMLDoc As System.Xml.XmlDocument

            ' An empty user id means there is no logged-in session, and the Else branch sends the
            ' browser to the login page.
            If Not Session("evUsrId") = "" Then 'Session was nulled if Session("AlertValMsg")<>""
                ' IsChildPage is worked out only on the first request; postbacks read it back from
                ' view state, so the first-load path must leave it there.
                If Not IsPostBack Then
                    FnVerifyChildPage()
                    '-----------Function to establish master values(session,form values,executable file etc. Most values stored in System)
                    FnInitScrSessions()
                Else
                    Me.IsChildPage = ViewState("IsChildPage")
                End If

                Session("UNQID") = Session.SessionID 'Assigning unique id to session variable
                ' Only "-1" in element 0 of the returned array lets loading continue; any other
                ' value shows element 1 as the message text.
                strRtnValues = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
                If strRtnValues(0) <> "-1" Then 'check for rights
                    ' IsFromPostBack "True" means the denial message was already shown on an
                    ' earlier request, so this pass goes up a level through ProcBtnUp instead of
                    ' showing the message again.
                    If Me.ViewState("IsFromPostBack") = "True" Then
                        ProcBtnUp()
                    Else
                        Me.ViewState("IsFromPostBack") = "True"
                        StrRtnErrMsg = strRtnValues(1)
                        FnShowMsgPage("PB", False)
                        ' Stops the posted control's click handler, which would otherwise run
                        ' after Load on this request.
                        blnSkipPostBackEvents = True
                    End If
                    Exit Sub
                End If
                '-----------TO Chk for the ChildPage & Assigning FormName to ViewState Save frm Sessiob
                If Session("evScrType") <> Nothing And Not (Trim(Session("evScrType")) = "") Then

                    ViewState("ScrType") = Trim(Session("evScrType"))
                    Session("evScrType") = ""
                    HdnScrType.Value = Trim(ViewState("ScrType"))
                End If
                '-----------Function to retrive all the Objects value (Entity Collection Objects
                'containing values from UI Form_Name-Entity_Name-Field_Name)
                GetEntColFrmStorage()
                ProcRefreshSessions()
                ' Operation tags starting with "V" always rebuild the child menu; other modes
                ' rebuild it only when view state DoLdCMenu is "Y".
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If ViewState("DoLdCMenu") = "Y" Then
                        ProcChildMenu(ToolTxt.Value.Trim())
                    End If
                Else
                    ProcChildMenu(ToolTxt.Value.Trim())
                End If
                If Not Page.IsPostBack Then
                    '----------Assigning Button Click of parent Page 
                    If Not IsChildPage = True Then
                        BtnParent.Visible = False
                    End If
                    BtnClose.Visible = False
                    ' Non-view modes start from a fresh dataset and entity variable types; view
                    ' mode reloads the field dataset already kept in session.
                    If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                        FnInitDataset()
                        'Sets Data type of Fields(as 'string' or 'date')
                        procInitEntVar()
                    Else
                        'Save Fields value(fld name,fld caption,datatype&datastype) from session variable to page variable
                        GetDsfldsFrmSession()
                    End If

                    ProcAsgnEntValues()
                    ' The caption XML is built, filled with entity values, shared with objOMan and
                    ' saved in view state along with the dataset schema, because postbacks restore
                    ' both from view state rather than rebuilding them.
                    Me.StrXmlCaption = FnXMLforCaption()
                    objXMLDoc = New System.Xml.XmlDocument
                    objXMLDoc.LoadXml(Me.StrXmlCaption)
                    ProcAsgnValToCaptn(objXMLDoc)
                    Me.StrXmlCaption = objXMLDoc.InnerXml
                    objOMan.ScrXmlCaption = Me.StrXmlCaption
                    ViewState("StrXmlCaption") = Me.StrXmlCaption
                    StrDetXmlSchema = dsFlds.GetXmlSchema
                    objOMan.ScrXmlSchema = StrDetXmlSchema
                    ViewState("StrDetXmlSchema") = StrDetXmlSchema

                    Call objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "PageLoad")
                    'Adds values of List field in a collection
                    FnFillChkList(CKLChargeId, "LCharge", HDNAcctCharge)

                    '----------Function is Executed in View Mode of the page in pageload
                    If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                        ProcViewPgOpenAction()
                    End If

                    '----------Get It Button Click event executed from detail Page
                    If Not Session("BtnTriggered") Is Nothing Then
                        If Session("BtnTriggered") = "btnGetIt" Then
                            Session.Remove("BtnTriggered")
                            FnGetItAction()
                            'Done in Child Page
                        ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                            Session.Remove("BtnTriggered")
                            Session.Remove("PrntIDs")
                            Dim strToolTxt As String
                            ' The parent's toolbar action is stored under a key prefixed by the
                            ' second hidden query-string value; if nothing was stored, the load
                            ' returns here and skips the storage writes at the end of the method.
                            strToolTxt = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                            If strToolTxt = "" Then Exit Sub
                            FnChangeColValues("evOprtnTag", strToolTxt, False)
                            GetEntColFrmStorage()
                            'Populated Dsflds in Child Screen
                            GetDsfldsFrmSession()
                            ' The parent dataset is parked in Session("Dsflds") while
                            ' FnExecuteTask and the toolbar action run, then copied back into
                            ' dsFlds and the temporary key removed, and FnRetriveFromDs runs again
                            ' against the restored data.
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

                    ' In non-view modes a child page refreshes its dataset from session and shows
                    ' Parent, while a top-level page shows Close and cancels when the toolbar
                    ' action is "Z" or empty.
                    If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then 'If request from add screen from toolbar parent page will remain invisible
                        If IsChildPage = True Then
                            BtnParent.Visible = True
                            FnInitDataset()
                            FnRetSessionVar()
                        Else
                            BtnClose.Visible = True
                            If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                        End If
                        Dim ChkDefaultSet As Object
                        ' FnPageInitFuncs returns "-1" when initialisation passes; any other value
                        ' shows a message for the current mode and ends the load, again skipping
                        ' the final storage writes.
                        ChkDefaultSet = FnPageInitFuncs()
                        If Not ChkDefaultSet = "-1" Then
                            Me.ViewState("IsFromPostBack") = "True"
                            FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                            Exit Sub
                        End If
                        FnRetriveFromDs()
                        ' Prepends the current toolbar action and a "#" to the hidden field, e.g.
                        ' action "A" with existing value "X" gives "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If
                Else
                    '------------Used to re-assign the variable again when the page is posted back
                    Me.StrDetXmlSchema = ViewState("StrDetXmlSchema")
                    Me.StrXmlCaption = ViewState("StrXmlCaption")
                    Me.objOMan.ScrXmlCaption = Me.StrXmlCaption
                    Me.objOMan.ScrXmlSchema = Me.StrDetXmlSchema
                    '--------------------------
                    GetEntColFrmStorage()
                    GetDsfldsFrmSession()
                End If
                ' Every path that reaches this point, first load or postback, writes the entity
                ' collection and field dataset back to storage.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
            Else
                ' No user session: the client is sent to the login page and posted events are
                ' suppressed for this request.
                strScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScript) 'Sets Redirection path to UI_login.aspx
                blnSkipPostBackEvents = True
            End If
        Catch ex As Exception
            ' Errors are published, turned into a message in Session("TTErrMsg") in the current
            ' language, and the response is redirected to the shared error page; every handler
            ' below ends the same way.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Set during Page_Load when this request must not run the posted control's handler, and
    ''' checked in RaisePostBackEvent, which the page calls after Load.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
#End Region

#Region "Page Pre render Event  at the End of the page life cycle"

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScript As String
            ' The second part of the hidden query-string value prefixes this page's session keys.
            Dim strPageQryVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not IsPostBack Then
                ' The parent toolbar action and the CALLED marker are used once: they are removed
                ' on first render after Page_Load has read them.
                If Session(strPageQryVal & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(strPageQryVal & "PrntTlBarAXN")

                If Not Session(strPageQryVal & "CALLED") Is Nothing Then
                    Session.Remove(strPageQryVal & "CALLED")
                End If

            End If

            '-------------------- Function for Executing the Method with Objects created at design time
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                ' Runs only when no startup script keyed "ExecuteTask" has been registered yet in
                ' this request.
                FnExecuteTask(True)
            End If
            '-------------------- Function for Executing all the Tasks that are done as on screen Startup
            '--------------------Like SetMandatary and SetFocus
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            ' The closing tag is built from "<" and "/script>" across two concatenations; the
            ' script calls fnOnProcessEnd on the client after every render.
            strScript = "<script language=JavaScript>"
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#End Region

#Region " NEXT BUTTON Click "

    ''' <summary>
    ''' The trimmed ToolTxt value is the toolbar action code that gets run.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            'Function Executed when the Back/Forward buttons are pressed
            'if page is screen is refreshed or doesn't have entry in session
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " btnHidden_ServerClick "

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            'Function for handling all events on the PageLoad event.
            Dim strOMSplValue As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();") '****not active any more

            Dim objret As Object
            ' FnUIEventRtnFuncs returns "-1" on success. Any other result shows a message for the
            ' current toolbar action, stores "True#btnHidden" for btnHdnErrMsg to split later, and
            ' reloads the task group.
            objret = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If Not objret = "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            'Assigns values from Object to Storage
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script exactly as returned.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMSplValue)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "btnGHUHidden_ServerClick"

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        'Hidden Button Event used when on the server side validations failure
        'The server side event causes the focus move to previously focused control
        Try
            ' HdnErrMsgvalue "1" resets both the current and previous toolbar action to "Z" before
            ' returning to the previous action; any other value replays the current action through
            ' the GHU toolbar path.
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
#End Region

#Region " Function for Parent Button "

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        'Returns to Parent Page and Simulate Next button
        Try
            ' BtnTriggered tells the parent page's Page_Load to replay its saved toolbar action on
            ' its next first load.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Function for Close button"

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

#Region "Function to call the Child Page"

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

#Region "Function for Checking the Error Message Type"

    ''' <summary>
    ''' Runs after the user answers a message; HdnErrMsgvalue carries the answer, which this handler
    ''' tests for "Y" and "N".
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            'Used to display Dynamic messages with Overrides and When Denied
            Dim strArrTemp() As String
            Dim blnIsWarningExists As Boolean = False
            Dim strRtnPreTBAction As String = HdnErrMsgvalue.Value

            ' A "Y" answer to a business-rule exception allows the override and re-runs the
            ' previous toolbar action with blnAllowOverride set.
            If strRtnPreTBAction = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' A message shown during Page_Load (IsFromPostBack "True") is dismissed by going
                ' up a level; a child page also flags BtnUp for its parent, and this page's
                ' session entity and dataset entries are cleared.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    Dim strPageQryVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strPageQryVal & "EntColl") = Nothing
                    Session(strPageQryVal & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' IsFromEvent holds "flag#control", e.g. "True#btnHidden" becomes "True" and
                    ' focus moves to btnHidden; a value without "#" is kept as it is.
                    strArrTemp = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strArrTemp.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strArrTemp(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strArrTemp(0)
                            SetFocus(strArrTemp(1))
                    End Select
                End If

                ' When the message came from an event ("True"), only the flag is reset; otherwise
                ' the previous toolbar action is restored below.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' In mode "C", a Process message answered "N" counts as a warning that
                    ' cancels; any other answer on a page with a child page saves the operation
                    ' tag and switches the pending action to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strRtnPreTBAction = "N" Then
                                blnIsWarningExists = True
                            Else
                                If blnHasChildPage = True Then
                                    Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    Me.ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If

                    'Updating of EntColl and DsFlds from Session
                    FnRetriveFromDs()

                    If blnIsWarningExists Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Whichever branch ran, the operation tag and toolbar field are set to
                    ' PreTBAction before FnChangeToPreTBAction.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    'Have to Skip audit log trail.
                    FnRecModifyStatus(True)

                    FnChangeToPreTBAction()
                Else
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

#Region " Page Unload Event "

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Drops the page's references to helper objects, datasets and strings once the
            ' response has been produced.
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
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

#Region " Enclosed by ADDRESS "

    Private Sub ADDAddress_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDAddress.ServerClick
        Try
            Dim strShowModalScript As String
            ' FnChangeAttrib reworks the stored address string before the dialog reads it.
            HDNAddressHdn.Value = FnChangeAttrib(HDNAddressHdn.Value)
            ' Modes "V", "U" and "H" open the address dialog read-only. Other modes clear the
            ' flag.
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddressRdOnly.Value = "Y"
            Else
                HDNAddressRdOnly.Value = ""
            End If

            ' The modal dialog gets the read-only flag and the address text, writes the returned
            ' str back into HDNAddressHdn and refocuses the button; the new value reaches the
            ' server on the next postback.
            strShowModalScript = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddressRdOnly').value; argobject.str=document.getElementById('HDNAddressHdn').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNAddressHdn').value=objAdd.str;document.getElementById('ADDAddress').focus();</script>"

            RegisterStartupScript("Address", strShowModalScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " Enclosed by IMGImage -- Check For the Values with ImageFileName "

    Private Sub IMGImage_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IMGImage.ServerClick
        Dim strOpenScript As String
        Try
            ' Purpose and ID are passed through the session to the image window opened below.
            Session("Purpose") = "CUS"
            'The user has to store the Customer Reference Number... In 'HDNImageHdn' 
            'HDNImageHdn is the hidden variable to store the Cust Reference Number.....
            Session("ID") = HDNImageHdn.Value.ToString

            ' window.open is not modal, so the page stays usable while the image window is open.
            strOpenScript = "<script language='javascript'>var objAdd=new Object();objAdd=window.open(""/Includes/UL_Image.aspx""" & _
            ",'Image','height=300,fullscreen=no,width=500,status=yes,toolbar=no,menubar=no,left=150,top=150,resizable=no,location=no');</script>"
            RegisterStartupScript("Image", strOpenScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
