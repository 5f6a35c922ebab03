' Runs the page lifecycle and server-side button events for this screen. Page_Load exits early
' when the session has no user id, then asks objSecurity.FuncisMnuValid about the page. It then
' builds the screen state on a first request or restores it on a postback: the entity collection,
' the field dataset, and the caption XML and schema. Before FnGetDetl runs, it writes the entity
' collection and dataset back to storage. The button handlers dispatch toolbar actions and settle
' message-dialog outcomes through ViewState flags such as IsFromPostBack, IsFromEvent and
' PreTBAction. PreRender clears one-shot session keys and Unload resets the fields.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Xml
Imports System.Security.Permissions
Imports System.Math
Imports System.Web.UI.WebControls.WebControl

Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page


    Dim ActionTag As String

    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Field dataset for the screen, filled by FnInitDataset or GetDsfldsFrmSession. It must be set
    ''' before its schema is read on the first load, and it is stored back by AsgnDsfldsintoSession
    ''' at the end of Page_Load.
    ''' </summary>
    Dim dsFlds As DataSet

    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' Set by FnVerifyChildPage on the first load and read back from ViewState on postbacks. It
    ''' decides whether BtnParent or BtnClose is shown and whether ProcBtnUp also marks BtnTriggered
    ''' as BtnUp.
    ''' </summary>
    Dim IsChildPage As Boolean

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strFileNo As String
            Dim strSessExp As String
            Dim strSessioMsg As String
            ' Session.Timeout is in minutes, so it is converted to milliseconds for the client
            ' timer. For example, a timeout of 20 gives 20*60*1000 = 1,200,000 ms before
            ' FnSessionEnded runs.
            strSessioMsg = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strSessioMsg)
            Txtupdated.Text = Session("evUsrId")
            Txtupdatedon.Text = Session("evBusnsDt")
            strFileNo = Request.QueryString("File")
            ' Joins the user id, a fixed text and the current date-time converted to a string. The
            ' result is passed to FnGetDetl at the end of the load.
            Dim UserId As String = Session("evUsrId") + "ReValData" + System.DateTime.Now


            Dim NewBrID As String = Request.QueryString("BrID")
            ' A missing or empty user id sends the browser to the login page. The flag stops
            ' RaisePostBackEvent from running any button handler on this request.
            If Session("evUsrId") = "" Then
                strSessExp = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strSessExp)

                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            ' The session id is used as the unique key for both the security check and the audit
            ' call below.
            Session("UNQID") = Session.SessionID

            ' The page name is element 1 of the hidden query-string value. A result whose element
            ' 0 is "-1" lets the load continue, and any other value carries the message text in
            ' element 1.
            Dim strMenuValid() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If strMenuValid(0) <> "-1" Then
                ' The first failed check shows the message page and sets IsFromPostBack. A later
                ' request that fails again while the flag is set goes up with ProcBtnUp instead of
                ' repeating the message.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strMenuValid(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If

            End If
            ' The screen type arrives once through the session. It is copied to ViewState and the
            ' hidden field, then the session value is blanked so later loads do not pick it up
            ' again.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            ' The stored OM task group is registered again on every request that reaches this
            ' point.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' When the operation tag starts with "V", the dataset is taken from the session
                ' instead of building a new dataset and new entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()

                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                ' The caption XML is built and filled with values, then kept in objOMan and
                ' ViewState. Postbacks restore it from there instead of building it again.
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As New XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                ' The schema is read from the dataset set just above, and ViewState keeps it for
                ' postbacks.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOSATIS, "option")
                FnFillcombo(CBOCersai, "option")
                FnFillcombo(CBOProperty, "PSIR")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()

                End If
                ' BtnTriggered is left by BtnParent_ServerClick or btnHdnErrMsg on an earlier
                ' request. It is removed here so that it acts on only one first load.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim PrntScrId As String
                        ' The parent's toolbar action is stored under the page name plus
                        ' "PrntTlBarAXN". If it is empty, the load stops here, which also skips
                        ' the storage writes and FnGetDetl at the end.
                        PrntScrId = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If PrntScrId = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", PrntScrId, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") holds the page-specific dataset only during this
                        ' block. FnRetriveFromDs runs once after FnExecuteTask, and again after
                        ' the toolbar actions, once dsFlds is replaced from Session("Dsflds"). The
                        ' key is removed afterwards.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds") 'Assign Respective Ds
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                ' A child page shows BtnParent and starts a fresh dataset from the session
                ' variables. A parent page shows BtnClose and cancels when the toolbar value is
                ' "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage = True Then
                        ' This is the case when child Page is opened
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        ' this is the case when parent  Page is opened
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim blnRetStatus
                    ' The result is untyped. "-1" continues, and any other value shows the message
                    ' page for the first letter of the operation tag and sets IsFromPostBack.
                    blnRetStatus = FnPageInitFuncs()
                    If blnRetStatus <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar value is prefixed with "#". For example, "A" and "x"
                        ' give "A#x".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If
                End If

            Else
                ' On a postback the caption and schema come from ViewState and the collections
                ' from storage, with nothing rebuilt.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")

                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every request that reaches this point writes both structures back so the next
            ' request can restore them. The early Exit Sub paths above skip this step.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            FnGetDetl(UserId, NewBrID, strFileNo)
        Catch ex As Exception
            ' Publishes the exception, keeps the message in the session for the error page and
            ' redirects there. The other handlers follow the same pattern.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set by Page_Load when it stops early, so the click handlers do not run on state that was
    ''' never restored.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' ASP.NET calls this after Load to dispatch the ServerClick events. Returning early cancels
    ''' the dispatch for the whole request.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScript As String
            Dim strExisPageName As String

            ' The page name is element 2 of the hidden query-string value. On a first load the
            ' PrntTlBarAXN and CALLED keys are removed after Page_Load has read them, so each
            ' applies to one load only.
            strExisPageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Not Session(strExisPageName & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strExisPageName & "PrntTlBarAXN")
                End If
                If Not Session(strExisPageName & "CALLED") Is Nothing Then
                    Session.Remove(strExisPageName & "CALLED")
                End If
            End If
            'OM Request start
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                ' Runs only when no startup script under the key ExecuteTask was registered
                ' earlier in this request.
                FnExecuteTask(True)
            End If
            'OM Request End

            strScript = "<script language=JavaScript>"
            ' fnOnProcessEnd runs in the browser after every render and pairs with the
            ' fnOnProcessStart attribute added in btnHidden_ServerClick.
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Passes False, whereas Page_Load and btnHdnErrMsg replay toolbar actions with True.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim objRtnVal
            Dim strPostScript As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" is success. Otherwise "True#btnHidden" is stored so that, once the message is
            ' dismissed, btnHdnErrMsg puts focus back on btnHidden and skips the toolbar revert.
            objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is script text and is sent to the browser as a startup
                ' script.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strPostScript = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strPostScript)
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try

            ' A value of "1" resets both the current and previous toolbar values to "Z" before
            ' restoring the earlier toolbar state.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' BtnTriggered makes the next first load of the parent restore the parent's toolbar
            ' action and dataset.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strMsgDesc As String
            Dim strEventParts() As String
            strMsgDesc = HdnErrMsgvalue.Value
            ' "Y" allows the override, resets the operation tag to PreTBAction and replays the
            ' toolbar action with True. The hidden value is then cleared so the replay does not
            ' happen twice.
            If strMsgDesc = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' This message came from the failed check in Page_Load, so the page goes up
                ' instead of reverting. A child page also marks BtnUp for its parent.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then

                    ' The value is split on "#". For "True#btnHidden" it gives two parts: the flag
                    ' keeps "True" and focus goes to btnHidden. A value without "#" is kept as it
                    ' is.
                    strEventParts = ViewState("IsFromEvent").Split("#")
                    Select Case strEventParts.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = strEventParts(0)
                        Case 2
                            ViewState("IsFromEvent") = strEventParts(0)
                            SetFocus(strEventParts(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    ' When the toolbar is "C", the stored message has a PROCESS type and the page
                    ' has a child, the current operation tag is saved and the revert below goes to
                    ' "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    ' Reloads the controls from the dataset, puts the operation tag and toolbar
                    ' back to PreTBAction, marks the record as modified and restores the toolbar.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' An event-driven message leaves the toolbar alone and only clears the flag.
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Clears the fields and shared objects after each request, including the flags that
            ' ViewState or the session restore on the next request.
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
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


End Class
