' Drives the request lifecycle of an investment master-entry screen. Page_Load checks login and
' menu authorization and rebuilds the entity collection and the dsFlds dataset from session
' storage. On the first load it also prepares captions, schema, the audit entry and any action
' carried over from a parent page. Server-click handlers relay toolbar, message-dialog and
' navigation actions to helper routines elsewhere in the class, and PreRender runs the pending
' task and OM task group. State passes between requests through Session keys (several prefixed
' with the parent page id), ViewState flags such as IsFromPostBack, IsFromEvent and PreTBAction,
' and hidden fields.
Imports System.Web.UI
Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

    '------------------------------------------------------------
    '*** This Area is used for Implementing Global Variables ***

    'Implementation of Page Load event
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Implementation of Session Timeout

            Dim StrTmScript As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrTmScript)

            '* If user has log out redirect to login page
            If Session("evUsrId") = "" Then
                Dim strscript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", strscript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' IsChildPage is worked out only on the first request; later postbacks read it back
            ' from ViewState.
            If Not IsPostBack Then  'Check for the PostBack 
                FnVerifyChildPage()
                FnInitScrSessions()
            Else 'Check for the PostBack 
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            'Authentication and Authorization
            Session("UNQID") = CStr(Session.SessionID)
            Dim str() As String
            ' Menu authorization is rechecked on every request using the session, the user, the
            ' page id from the first field of HdnPageQryStrVal, a timestamp, the branch and the
            ' job role; a first element of "-1" grants access, and element 1 holds the message
            ' otherwise.
            str = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), _
            CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                CStr(FnDateTimeStamp(Global_asax.DateFormat)), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)

            If Not str(0) = "-1" Then 'If Autherization has failed
                ' The first denial shows the message page and sets IsFromPostBack, so the next
                ' denied request, or acknowledging the message in btnHdnErrMsg_ServerClick, goes
                ' up to the parent through ProcBtnUp instead of showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then   'Check for the PostBack 
                    ProcBtnUp()
                Else  '  If Not PostBack then display Autherization Message.
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = str(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If

            '* Get the Screen type from the session and assign it to Hidden Varia

            If (Not Session("evScrType") = Nothing) And (Not Trim(CStr(Session("evScrType"))) = "") Then
                Me.ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            '* To get array of collection for bound control values from session
            GetEntColFrmStorage()
            '* To Refresh values from session dataset to controls
            Call ProcRefreshSessions()

            If Not IsPostBack Then  'Check for the PostBack 
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' Operation tags starting with "V" reuse the dataset already held in session;
                ' every other mode builds a fresh dataset and fresh entity variables.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    Call FnInitDataset()  '* Calls the procedure to initialize dataset
                    Call procInitEntVar() ' initialization of page varaibles.
                Else
                    Call GetDsfldsFrmSession()
                End If

                Call ProcAsgnEntValues() ' Initializes Page variables by calling PROCEDURE

                'Get the Schema and Captions in XML format and Assign to Om class
                'Specify the Current Module and Screen Name(Whole Schema will be generated for this screen)

                StrXmlCaption = FnXMLforCaption()
                ' Captions are loaded into an XmlDocument so ProcAsgnValToCaptn can edit them; the
                ' edited XML and the dataset schema are kept in ViewState because postbacks
                ' restore objOMan from there rather than rebuilding them.
                Dim XmlDoc As System.Xml.XmlDocument
                XmlDoc = New System.Xml.XmlDocument

                XmlDoc.LoadXml(StrXmlCaption)

                Call ProcAsgnValToCaptn(XmlDoc)

                StrXmlCaption = XmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption

                Me.ViewState("StrXmlCaption") = StrXmlCaption

                'Assgin XML Schema for the screen to OM Object
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Records a screen-level audit entry stamped with today's date and the PageLoad
                ' event, once per initial load.
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), _
                               FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                'Handling ViewOnly Mode can be initiated from any Button other than View.
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'Handle Action that was taken before the screen switched from PostBack mode.
                If Not Session("BtnTriggered") Is Nothing Then

                    ' BtnTriggered is put in session by the Up and parent handlers and read here
                    ' on the next initial load, then removed so it acts only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent") Or (Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strPreTBaction As String
                        ' The toolbar action the parent page had is stored under the parent page
                        ' id (second field of HdnPageQryStrVal) plus "PrntTlBarAXN"; when it is
                        ' empty the method returns here, before the storage writes at the end of
                        ' Page_Load.
                        strPreTBaction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strPreTBaction = "" Then
                            Exit Sub
                        Else
                            FnChangeColValues("evOprtnTag", strPreTBaction, False)
                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            ' The parent's dataset is placed under the shared "Dsflds" key while
                            ' the task and toolbar action replay, then copied back into dsFlds and
                            ' the temporary key removed before the values are shown again.
                            Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")

                            FnExecuteTask(False)
                            '*Retrieve values from the Dataset and display on the screen
                            FnRetriveFromDs()
                            ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                            FnToolbarActions(ToolTxt.Value, True)
                            dsFlds = Session("Dsflds")
                            Session.Remove("Dsflds")
                            '*Retrieve values from the Dataset and display on the screen
                            FnRetriveFromDs()
                        End If
                    End If
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then

                    ' A child page shows the Up button and reloads its session variables; a
                    ' top-level page shows Close and runs the cancel action when no toolbar code
                    ' ("Z" or empty) is pending.
                    If IsChildPage = True Then 'Childpage
                        'Child Page
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()

                    Else

                        'Not a Child Page
                        BtnClose.Visible = True


                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            Call ProcCancelAction()
                        End If

                    End If

                    Dim objRtnVal As Object

                    objRtnVal = FnPageInitFuncs()

                    ' FnPageInitFuncs returns "-1" on success; any other value shows the message
                    ' page for the current mode letter and sets IsFromPostBack, so acknowledging
                    ' the message goes up to the parent.
                    If Not objRtnVal = "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    ' After the screen is filled from the dataset, the current toolbar code is
                    ' prefixed to HdnDynTlBrChange with a "#" separator (codes "A" and "X" give
                    ' "A#X"), and the OM task group is saved as the default.
                    FnRetriveFromDs()

                    'Update the Toolbar images neededforthe screen

                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                    'TO Perform the intial Assignment toViewState to DefaultOMTasks
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else 'Check for the PostBack

                ' On postback the caption and schema come from ViewState, where the first load
                ' stored them, and the collection and dataset come from session storage.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema


                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If


            ' Writing the collection and dataset back is what lets the next request rebuild them;
            ' the early Exit Sub paths above skip these writes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' Any failure is published, its message stored in TTErrMsg and the user redirected to
            ' the shared error page; every handler below follows the same pattern.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

    ''' <summary>
    ''' Set during Page_Load, which ASP.NET runs before raising postback events, so a true value
    ''' cancels every server-click handler for the current request only.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    'Implementation of Page PreRender event
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        Dim strjavascript As String
        Dim strPrntPgId As String

        Try
            'Prevent the page from referring to the PrntTlBarActions session variable after the page has been posted back

            strPrntPgId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On the first render the parent's PrntTlBarAXN and CALLED entries have already been
            ' used by Page_Load, so they are removed to keep later postbacks from acting on them
            ' again.
            If Not IsPostBack Then

                If Not Session(strPrntPgId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strPrntPgId & "PrntTlBarAXN")
                End If

                If Not Session(strPrntPgId & "CALLED") Is Nothing Then
                    Session.Remove(strPrntPgId & "CALLED")
                End If

            End If

            ' FnExecuteTask(True) runs here only when no "ExecuteTask" startup script has been
            ' registered earlier in this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then 'Check If Execute task is block level function.
                'Call procedure(s) or function(s) to handle 'Page_PreRender' event
                'Perform Specific Tasks
                FnExecuteTask(True)
            End If


            'To Start or Recall OMTask

            If Not Me.ViewState("OMTaskGroup") = Nothing Then
                ' A stored OM task group is started or resumed on every render, postbacks
                ' included.
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            ' Registers a client call to fnOnProcessEnd for each render that reaches this point.
            strjavascript = "<script language=JavaScript>"
            strjavascript += "fnOnProcessEnd();<"
            strjavascript += "/script>"
            Page.RegisterStartupScript("OnProcessEnd", strjavascript)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    'Implementation of the tool bar server click event
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' ToolTxt holds the toolbar action code set on the client; it is trimmed and passed
            ' with False, whereas the replays from Page_Load and the message handler pass True.
            Call FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'Implementation of htmlbutton (hidden button) server click event
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try

            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            'Call function procedure
            Dim strTagSplVarVal As String

            Dim objReturn As Object

            ' FnUIEventRtnFuncs returns "-1" on success; otherwise the message page is shown and
            ' IsFromEvent records "True#btnHidden", so btnHdnErrMsg_ServerClick can return focus
            ' to btnHidden after the message closes.
            objReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            'Call complimentary events if required
            If Not objReturn = "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()

            'If any of the function added an object into OMTask Collection by calling function procedure -"FnOMTaskSetUp"
            'Then add the newly added to OMTaskGroup session and view state

            FnAssgnSessValFrmOM()

            ' A non-empty evOMSplValue is written out as a startup script under the btnHidden key,
            ' so it has to be complete script markup.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                strTagSplVarVal = FnRtnColValue("evOMSplValue")
                'Write code for Tagg speciafic vaues
                RegisterStartupScript("btnHidden", strTagSplVarVal)
            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'Implementation of htmlbutton (hidden button) server click event
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            'Call function procedure

            If HdnErrMsgvalue.Value = "1" Then
                ' A message value of "1" resets both the current and previous toolbar codes to "Z"
                ' before reverting to the previous action; otherwise the GHU toolbar action runs
                ' for the current code.
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                Call FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'Implementation of Up Button server click event
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            'Call function procedure

            ProcBtnUp()
            ' Recorded after ProcBtnUp so that Page_Load, on its next initial load, removes
            ' PrntIDs and replays the parent's stored toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    'Implementation of Close Button server click event
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            'Call function procedure
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'Implementation of htmlbutton (hidden button) server click event
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            'Call function procedure
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    'Implementation of htmlbutton (hidden button) server click event
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnIsCancel As Boolean = False
            Dim strErrMsgValue As String
            Dim arrStrParam() As String

            ' HdnErrMsgvalue carries the user's answer from the message dialog, such as "Y" or
            ' "N".
            strErrMsgValue = HdnErrMsgvalue.Value
            ' Accepting a business-rule exception turns on the override and reruns the previous
            ' toolbar action with it.
            If strErrMsgValue = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            ' After a failed authorization or page initialisation, acknowledging the message goes
            ' up to the parent; a child page also sets BtnUp for the next load, and the
            ' parent-keyed collection and dataset are cleared.
            If Me.ViewState("IsFromPostBack") = "True" Then   'Check for the PostBack 
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Dim strPrntPgId As String
                strPrntPgId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strPrntPgId & "EntColl") = Nothing
                Session(strPrntPgId & "Dsflds") = Nothing
                Exit Sub
            End If

            If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                ' The split keeps the flag and, when there are two parts, moves focus to the named
                ' control: "True#btnHidden" leaves "True" and focuses btnHidden. With more than
                ' two parts the value is left unchanged.
                arrStrParam = Me.ViewState("IsFromEvent").Split("#")
                Select Case arrStrParam.Length
                    Case 0
                        Me.ViewState("IsFromEvent") = "False"
                    Case 1
                        Me.ViewState("IsFromEvent") = arrStrParam(0)
                    Case 2
                        Me.ViewState("IsFromEvent") = arrStrParam(0)
                        SetFocus(arrStrParam(1))
                End Select

            End If

            ' Only messages not raised by a UI event reach this branch; event messages just reset
            ' IsFromEvent to "False".
            If Not Me.ViewState("IsFromEvent") = "True" Then

                'If action is SAVE and Bussiness rule returns process record
                If ToolTxt.Value = "C" Then
                    ' On save ("C") with a Process-type message, answering "N" cancels; any other
                    ' answer on a page with child pages keeps the operation tag in OprtnTagTemp
                    ' and switches the previous action to "M".
                    If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strErrMsgValue = "N" Then
                            blnIsCancel = True
                        Else
                            If blnHasChildPage = True Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If

                        End If
                    End If


                End If
                FnRetriveFromDs()

                ' A cancel or a view-screen message both fall back to "Z"; in every case
                ' PreTBAction is then copied to evOprtnTag and ToolTxt before
                ' FnRecModifyStatus(True) and FnChangeToPreTBAction run.
                If blnIsCancel Then
                    Me.ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                    Me.ViewState("PreTBAction") = "Z"

                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    FnToolbarActions(Me.ViewState("PreTBAction"), True)
                End If

                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ToolTxt.Value = Me.ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                Me.ViewState("IsFromEvent") = "False"
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Unload
        Try
            ' Releases the references held in page fields once the response is done; dsFlds and
            ' the entity collection were already saved to session in Page_Load.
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
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub ADDAddress_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADDAddress.ServerClick
        Try
            HDNAddHdn.Value = FnChangeAttrib(HDNAddHdn.Value)
            ' View and the "U" and "H" modes open the address dialog read-only. Other modes clear
            ' HDNAddRdOnly.
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddRdOnly.Value = "Y"
            Else
                HDNAddRdOnly.Value = ""
            End If
            ' Opens the address dialog with the read-only flag and the current address string,
            ' writes the returned str back into HDNAddHdn and returns focus to ADDAddress.
            Dim strscript As String = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddRdOnly').value; argobject.str=document.getElementById('HDNAddHdn').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNAddHdn').value=objAdd.str;document.getElementById('ADDAddress').focus();</script>"
            Page.RegisterStartupScript("Address", strscript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
