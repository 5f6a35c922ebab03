' Runs the page lifecycle of a master-data entry screen that can be opened in view mode (operation
' tag starting with "V") or in an editable mode, either on its own or as a child of another
' screen. Page_Load checks the login, the menu rights, and the screen type, then builds or
' restores the entity collection, the dataset, the captions and the combo boxes. Hidden server
' buttons carry toolbar and message-box results back from the browser. Those results flow through
' ViewState flags (IsFromPostBack, IsFromEvent, PreTBAction, OMTaskGroup) and through Session keys
' prefixed with the screen id. Page_Load must write the entity collection and dataset back to
' storage at its end, because every later request reads them from there first.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml 
Imports System.Xml.Schema
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic
Imports CustInfo.CommonClass
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI.WebControls.WebControl
Imports WELNONOFRW.FRW.TTErrorHandler
Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Any failure is published, turned into a message in Session("TTErrMsg"), and answered with a
    ''' redirect to the shared error page; every handler below repeats this same catch pattern.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Page Level Variables "
#End Region

#Region " Common code for Add / View / Modify / Delete "

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Session.Timeout is in minutes, so multiplying by 60 * 1000 gives milliseconds for
            ' setTimeout; for example, 20 minutes becomes 1200000 ms, so FnSessionEnded runs in
            ' the browser when the server session would expire.
            Dim strsessionExp As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            RegisterStartupScript("SessionExp", strsessionExp)

            ' A missing or empty user id means nobody is logged in, so the browser is sent to the
            ' login page instead of building the screen.
            If Session("evUsrId") = "" Then
                Dim strScr As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScr)
                ' Setting this flag makes the RaisePostBackEvent override drop the pending button
                ' click, so no toolbar or hidden-button handler runs for a logged-out user.
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'On the First Instance of the page (not on Postbacks), get the Parent's QueryString values and store them at Page level. 
            'Also, check whether the Security of this page is turned ON. If yes, check whether this User is authorized to Add / View / Modify / Delete at this time (when the page is accessed).

            If IsPostBack = False Then
                ' Only the first request verifies whether the page was opened as a child and
                ' initialises its session state; postbacks reuse what was saved.
                FnVerifyChildPage()
                FnInitScrSessions()                'For Initialization of Session Variables, Process events triggered from Scripts
            Else
                ' Page fields start fresh on every request, so IsChildPage must be restored from
                ' ViewState on postbacks before anything tests it.
                IsChildPage = ViewState("IsChildPage")
            End If

            ' The session id stored here is the key passed to the menu check and the audit call.
            Session("UNQID") = Session.SessionID   'To check whether Page is accessed directly or from Next / Back 

            'Return Message to show access denied
            Dim strMenuValidation() As String = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), CStr(FnDateTimeStamp(Global_asax.DateFormat)), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            If strMenuValidation(0) <> "-1" Then
                ' The first refusal shows the message and sets IsFromPostBack; if a refusal occurs
                ' again while IsFromPostBack is already "True", the page navigates up through
                ' ProcBtnUp instead of showing the message again.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strMenuValidation(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            'To check whether Screen is in Add or View Mode
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' The screen type is taken from Session once and then cleared there, so later
                ' requests use the ViewState copy; HdnScrType exposes it to client script.
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            ' The entity collection must be loaded before any FnRtnColValue call below, such as
            ' the read of evOprtnTag.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If IsPostBack = False Then

                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False

                ' A tag whose first character is "V" means view mode, where the dataset already
                ' exists in Session; otherwise a new dataset and entity variables are built.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()               ' Create a Dataset and Add the columns / column types / primary keys
                    procInitEntVar()              ' Initialize the Entity Variables 
                Else
                    GetDsfldsFrmSession()         'In case of View Mode, Dataset would be coming from Session
                End If

                ProcAsgnEntValues()

                'Apply the Functional Captions and Formatting to the Screen by Reading the XML File
                Dim xmlDoc As XmlDocument
                ' The caption XML is loaded, applied to the controls, and then re-read from
                ' InnerXml, so the stored copy reflects the document after ProcAsgnValToCaptn has
                ' worked on it.
                StrXmlCaption = FnXMLforCaption()

                xmlDoc = New XmlDocument
                xmlDoc.LoadXml(StrXmlCaption)

                'Load the Caption from the XML to the controls
                ProcAsgnValToCaptn(xmlDoc)

                StrXmlCaption = xmlDoc.InnerXml

                'The Base Class needs the XML and XMLSchema of the SCREEN
                objOMan.ScrXmlCaption = StrXmlCaption
                ' The captions and schema are kept in ViewState so that the postback branch
                ' further down can hand them to objOMan again without rebuilding them.
                ViewState("StrXmlCaption") = StrXmlCaption

                'Get the XSD of the SCREEN
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema 'because all other screens are using these viewstates


                'Track the Audit Log of this Screen
                objAudTrl.FnCallFrmUIInsertAudit(CType(Session.Item("UNQID"), String), "Screen", CType(Session.Item("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                'Fill the Combo Boxes Eg:FnFillcombo(CBOFieldname,FieldnameComboConstant)
                FnFillcombo(CBOEligible, "STELIGIBLE")
                ' Each combo box is filled from the list named by its constant key.
                FnFillcombo(CBOTDSSECTION, "TDSSECTION")
                FnFillcombo(CBOAgentStatus, "SERVICE")
                FnFillcombo(CBONatrserv, "STNATURE")
                FnFillcombo(CBOState, "STStateMst")

                'Populate the Fields in the View Mode
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is a one-shot flag written by BtnParent_ServerClick or
                ' btnHdnErrMsg_ServerClick; it is removed as soon as it is read, so it acts on a
                ' single load only.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then

                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        Dim PrntPgTlbarAxn As String
                        ' The parent's pending toolbar action is stored under the screen id plus
                        ' "PrntTlBarAXN"; when it is empty, loading stops here, which also skips
                        ' the write-back of the entity collection and dataset at the end.
                        PrntPgTlbarAxn = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")

                        If PrntPgTlbarAxn = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", PrntPgTlbarAxn, False)

                        'To remove the AXN if Btn Parent / error in 
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession() 'because also it is used on audit trial
                        ' The prefixed dataset is placed under the plain "Dsflds" key while the
                        ' parent's toolbar action is replayed; afterwards dsFlds is taken back
                        ' from that key, the key is removed, and the controls are refilled from
                        ' the restored data.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")

                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        'Raises Toolbar Action
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")

                        FnRetriveFromDs()
                    End If
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    ' A child page shows the Parent button and rebuilds its dataset from session
                    ' variables; a top-level page shows Close and cancels when the toolbar value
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

                    Dim retFuncs
                    retFuncs = FnPageInitFuncs()
                    ' FnPageInitFuncs reports success as "-1"; any other value shows the message
                    ' page for the current mode and sets IsFromPostBack, so dismissing the message
                    ' later navigates up.
                    If retFuncs <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()

                    ' The current toolbar value is prepended with a "#" separator; for example,
                    ' "A" and "X" give "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If

            Else
                ' On postbacks, the captions and schema come back from ViewState and the working
                ' data comes back from storage, in place of the rebuild done on the first request.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every load that reaches this point saves the entity collection and dataset, so the
            ' next request's GetEntColFrmStorage and GetDsfldsFrmSession see the current state.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()


        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This flag is set during Page_Load and checked just after it, during postback event dispatch.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' When Page_Load has set the flag, the control's server-click handler is never invoked for
        ' this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScrId As String

            ' Element 2 of the hidden query-string value serves as the prefix for this screen's
            ' Session keys.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If IsPostBack = False Then

                ' On the first render, the one-shot keys consumed during Page_Load are removed, so
                ' a later open of the same screen does not replay them.
                If Not (Session(strScrId & "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If

                If Not (Session(strScrId & "CALLED") Is Nothing) Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' FnExecuteTask runs here only if no "ExecuteTask" startup script has been registered
            ' yet in this request.
            If IsStartupScriptRegistered("ExecuteTask") = False Then
                FnExecuteTask(True)
            End If

            'This Function should register startup script of the OM if this page is the CHILD PAGE
            If ViewState("OMTaskGroup") <> Nothing Then
                ' When a task group is recorded, its startup script is registered on every render,
                ' including postbacks.
                procRegStartOMTask(CType(ViewState("OMTaskGroup"), String), False)
            End If


            Dim strScript As String
            ' The closing tag is split across two strings; fnOnProcessEnd runs in the browser
            ' after each response.
            strScript = "<script language=JavaScript>"
            strScript = strScript + "fnOnProcessEnd();<"
            strScript = strScript + "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar code chosen in the browser arrives in ToolTxt and is trimmed before
            ' dispatch.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim retFuncs
            ' "-1" means the event functions succeeded. Otherwise IsFromEvent is set to
            ' "True#btnHidden", so btnHdnErrMsg_ServerClick can later split it and return focus to
            ' btnHidden.
            retFuncs = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If retFuncs <> "-1" Then

                ViewState("IsFromEvent") = "True#btnHidden"

                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If


            ' On success, the controls are refreshed from the dataset and session values are
            ' copied from the task manager.
            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            ' A non-empty evOMSplValue is registered unchanged as a startup script.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strScript As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strScript)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" resets both the current and previous toolbar codes to "Z" before the
            ' previous toolbar state is restored; any other value runs the toolbar code normally.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else

                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' After navigating up, BtnTriggered is set to "BtnParent"; a later initial load reads
            ' it and replays the stored parent toolbar action.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try

            FnGetIt()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnCancel As Boolean = False
            Dim RetMsg As String

            Dim IsFrmEventarr() As String
            ' The message box result arrives here: "Y" for OK, "N" for Cancel, and "C" for closed.
            RetMsg = HdnErrMsgvalue.Value
            'In case the Hidden Field for the UI Error Message is "Y" it means, the user presses ok. 
            'In case the Hidden Field for the UI Error Message is "N" it means, the user presses Cancel. 
            'In case the Hidden Field for the UI Error Message is "C" it means, the user just closed the MessageBox.
            'Before doing this check that the ErrorMessage in the ViewState is of Type BRException.
            If RetMsg = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' IsFromPostBack marks a message raised during Page_Load. Dismissing it navigates
                ' up, flags BtnUp for child pages, and clears this screen's stored entity
                ' collection and dataset so they are not reused.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If


                    ViewState("IsFromPostBack") = "False"
                    Dim strScrId As String
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                    ' For example, "True#btnHidden" splits into two parts, which leaves
                    ' IsFromEvent as "True" and moves focus back to btnHidden.
                    IsFrmEventarr = ViewState("IsFromEvent").Split("#")
                    Select Case IsFrmEventarr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = IsFrmEventarr(0)
                        Case 2
                            ViewState("IsFromEvent") = IsFrmEventarr(0)
                            SetFocus(IsFrmEventarr(1))
                    End Select

                End If

                ' When the message did not come from a control event, the screen returns to its
                ' previous toolbar action; otherwise only the flag is reset.
                If ViewState("IsFromEvent") <> "True" Then


                    ' A Process-type message on toolbar code "C" is cancelled by "N". Any other
                    ' answer, when the page has child pages, saves the current tag and forces the
                    ' previous action to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If RetMsg = "N" Then
                                blnCancel = True
                            Else
                                If blnHasChildPage = True Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag") 'As there are multiple return messages
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnCancel = True Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                    ' The previous action becomes both the operation tag and the toolbar value,
                    ' and then the modify status and toolbar are reset to match it.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' After the response, the page-level fields are set to Nothing and the flags are reset
            ' to False, so nothing from this request stays referenced by the page object.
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
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
