' Page lifecycle and hidden-button handlers for the UL_Claim_Replinish page. Page_Load checks the
' login and menu access, then either builds the dataset, caption XML and schema on a first request
' or restores them from ViewState on a postback. It writes the entity collection and dataset back
' to storage at the end of a successful load. State passes between requests through ViewState keys
' (IsFromPostBack, IsFromEvent, PreTBAction, OMTaskGroup, StrXmlCaption, StrDetXmlSchema) and
' session keys (BtnTriggered, the screen's PrntTlBarAXN, Dsflds). blnSkipPostBackEvents lets
' Page_Load stop the click handlers from running, and every handler reports exceptions the same
' way by publishing them and redirecting to the error page.
Imports System.Xml
Imports Microsoft.VisualBasic
Imports WELNONOFRW

Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Any exception from InitializeComponent is published and the user is sent to the shared error
    ''' page, the same catch pattern every handler here uses.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Inside a Catch block the Err object holds the number and description of the caught
            ' exception, and these are combined with strlang to build the text the error page
            ' reads from session.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' Response.Redirect with one argument ends the response, so no later stage of this
            ' request runs.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strScript As String
        Dim arrErrMsg() As String
        Dim sScript As String
        Try
            ' Session.Timeout is in minutes, so multiplying by 60 and by 1000 gives milliseconds;
            ' with a 20 minute timeout FnSessionEnded runs in the browser after 1,200,000 ms
            ' without a new page load.
            strScript = "<script language=javascript> window.setTimeout(" & Chr(39) & "FnSessionEnded()" & Chr(39) & "," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strScript)

            ' An empty or missing evUsrId means no logged-in user: the browser is sent to the
            ' login page and the skip flag stops any click handler from running in this request.
            If Session("evUsrId") = "" Then
                sScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", sScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' IsChildPage is worked out only on the first request; postbacks read it back from
            ' ViewState rather than recomputing it.
            If Not IsPostBack Then
                Call FnVerifyChildPage()
                Call FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            ' inserting  session id for unique to each session
            Session("UNQID") = Session.SessionID
            'Added for security

            arrErrMsg = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' FuncisMnuValid reports success with "-1" in element 0, and any other value is a
            ' failure whose text is in element 1.
            If arrErrMsg(0) <> "-1" Then
                'Displaying Error Message in Message Page

                If Me.ViewState("IsFromPostBack") = "True" Then
                    ' A second failed check on a page already marked IsFromPostBack leaves the
                    ' page through ProcBtnUp instead of showing the message again.
                    Call ProcBtnUp()
                    Exit Sub
                Else
                    ' The flag is set before the message page is shown so that btnHdnErrMsg later
                    ' takes its ProcBtnUp branch.
                    Me.ViewState("IsFromPostBack") = "True"
                End If
                StrRtnErrMsg = arrErrMsg(1)
                Call FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If


            ' A screen type passed in through session is moved into ViewState and the hidden
            ' field, then cleared from session so only this page load consumes it.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))

            End If

            ' The entity collection must be loaded before sessions are refreshed and the stored
            ' task group is re-registered, because both work on it.
            Call GetEntColFrmStorage()

            Call ProcRefreshSessions()
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                Call ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            If Not IsPostBack Then

                ' Both buttons start hidden, and the branch further down shows BtnParent for a
                ' child page or BtnClose otherwise.
                BtnParent.Visible = False
                BtnClose.Visible = False

                ' An operation tag starting with "V" reloads the dataset kept in session; any
                ' other tag builds a new dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    Call FnInitDataset()
                    Call procInitEntVar()
                Else
                    Call GetDsfldsFrmSession()
                End If

                Call ProcAsgnEntValues()
                ' The caption XML is filled with values through an XmlDocument, then serialized
                ' back and kept in objOMan and ViewState so postbacks can restore it without
                ' rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim xDoc As XmlDocument
                xDoc = New XmlDocument
                xDoc.LoadXml(StrXmlCaption)
                Call ProcAsgnValToCaptn(xDoc)
                StrXmlCaption = xDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                ' The dataset schema is saved the same way, for the postback branch further down
                ' to restore.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema


                ' One audit row is written per first load of the screen.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "PageLoad")
                ' A date typed in any parsable form is rewritten in the application's configured
                ' date format.
                If IsDate(TTDAsonDate.Text) Then TTDAsonDate.Text = Format(CDate(TTDAsonDate.Text), Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    Call ProcViewPgOpenAction()
                End If


                ' BtnTriggered is set on a previous request by BtnParent_ServerClick or
                ' btnHdnErrMsg and removed here, so its action runs only once.
                If Session("BtnTriggered") IsNot Nothing Then

                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        Call FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strToolBar As String
                        ' The key is the screen id from the hidden field plus "PrntTlBarAXN"; an
                        ' empty value ends the load early, which also skips writing storage back
                        ' at the end.
                        strToolBar = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        If strToolBar = "" Then
                            Exit Sub
                        End If
                        Call FnChangeColValues("evOprtnTag", strToolBar, False)
                        Call GetEntColFrmStorage()
                        Call GetDsfldsFrmSession()
                        ' Session("Dsflds") briefly holds this screen's saved dataset so that,
                        ' after the task and toolbar action run, dsFlds can be reset from it and
                        ' the entry removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "Dsflds")
                        Call FnExecuteTask(False)
                        FnRetriveFromDs()
                        Me.ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        Call FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        Call FnRetriveFromDs()
                    End If
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    If IsChildPage Then
                        BtnParent.Visible = True
                        Call FnInitDataset()
                        Call FnRetSessionVar()
                    Else

                        BtnClose.Visible = True
                        ' An empty toolbar value or "Z" on a page that is not a child page runs
                        ' the cancel action before the init functions.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            Call ProcCancelAction()
                        End If

                    End If
                    Dim objResult
                    objResult = FnPageInitFuncs()

                    ' FnPageInitFuncs returns "-1" on success; otherwise a message page keyed by
                    ' the first letter of the operation tag is shown, and IsFromPostBack routes
                    ' its reply to ProcBtnUp.
                    If objResult <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub

                    End If
                    Call FnRetriveFromDs()
                    ' The current toolbar action is put in front with "#", so "M" and an earlier
                    ' value "X" give "M#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")

                End If
            Else
                ' Postbacks restore the schema and caption saved in ViewState on the first load,
                ' then reload the entity collection and dataset.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Call GetEntColFrmStorage()
                Call GetDsfldsFrmSession()
            End If

            ' The collection and dataset are written back only when the load reaches this point;
            ' every Exit Sub above skips this.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()


        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

    ''' <summary>
    ''' A field set during Page_Load, which runs before RaisePostBackEvent, so it can stop the
    ''' clicked control's handler in the same request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        Dim sScript As String
        Dim strScrId As String
        Try
            ' The second part of the hidden query-string value serves as the screen id that
            ' prefixes this screen's session keys.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On a first load the parent toolbar action and CALLED marker for this screen are
            ' removed once Page_Load has used them, so a later load does not reuse them.
            If Not IsPostBack Then
                If Not Session(strScrId + "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId + "PrntTlBarAXN")
                End If
                If Not Session(strScrId + "CALLED") Is Nothing Then
                    Session.Remove(strScrId + "CALLED")
                End If
            End If

            ' FnExecuteTask(True) runs only while no startup script with the key ExecuteTask has
            ' been registered in this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                Call FnExecuteTask(True)
            End If
            sScript = "<script language=JavaScript>"
            sScript = sScript & "fnOnProcessEnd();<"
            sScript = sScript & "/script>"

            ' The fnOnProcessEnd call is registered on every render that reaches this point.
            RegisterStartupScript("OnProcessEnd", sScript)

        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The hidden toolbar field is trimmed before it is passed as the action code.
            Call FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim strResult As Object 'Added for OM Generates XML
        Dim strOMScript As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" on success; any other result shows the message page
            ' and stores "True#btnHidden", which btnHdnErrMsg later splits to restore focus.
            strResult = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If strResult <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                Call FnShowMsgPage(ToolTxt.Value.Trim(), False)
                'Call for OM
                'Added for OM Generates XML

                Call FnGetOMTaskGroup(dsFlds)
                Exit Sub

            End If
            Call FnRetriveFromDs()
            Call FnAssgnSessValFrmOM()
            'Added for OM wants to throw any java scripts or dynamic values
            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMScript)
            End If
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" resets both toolbar fields to "Z" and returns to the previous toolbar
            ' action instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"

                Call FnChangeToPreTBAction()
            Else

                Call FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            Call ProcBtnUp()
            ' Setting BtnTriggered after ProcBtnUp makes the next first load of a page take the
            ' BtnParent branch in Page_Load.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            Call ProcBtnClose()
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            Call FnGetIt()
        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim HdnValue, strSplVal() As String
        Dim intCancel As Integer
        Try
            HdnValue = HdnErrMsgvalue.Value
            ' A "Y" reply allows the override, restores the operation tag to PreTBAction, reruns
            ' the toolbar action and clears the hidden value so it does not repeat.
            If HdnValue = "Y" Then
                blnAllowOverride = True
                Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                Call FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""

            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                Call ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Exit Sub
            Else

                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' "True#btnHidden" splits into two parts, leaving IsFromEvent as "True" and
                    ' putting focus on btnHidden; three or more parts leave the value unchanged.
                    strSplVal = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strSplVal.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strSplVal(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strSplVal(0)
                            Call SetFocus(strSplVal(1))
                    End Select
                End If

                ' A reply not caused by a control event reverts to the previous toolbar action;
                ' IsFromEvent is reset to "False" otherwise.
                If Me.ViewState("IsFromEvent") <> "True" Then

                    ' After a "C" action with a Process-type message on a page that has a child
                    ' page, the operation tag is kept in OprtnTagTemp and the previous action is
                    ' forced to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage = True Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    Call FnRetriveFromDs()
                    Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    Me.ToolTxt.Value = Me.ViewState("PreTBAction")
                    Call FnRecModifyStatus(True)
                    Call FnChangeToPreTBAction()

                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If

            End If


        Catch ex As Exception
            'Handle this error
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
