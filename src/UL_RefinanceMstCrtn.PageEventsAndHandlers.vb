#Region "Imports"

Imports System.Math
Imports System.IO
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports WELNONOFRW.FRW.TTXMLHelper
Imports WELNONOFRW.FRW.TTText
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.OM_CustInfo

#End Region

Partial Public Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'Added on 3-22-2004
    'To sort the Toolbar string(double pipe seperated) and the Page Qrystr

    'added on 4-22-2004 
    'For multilanguage support

    'the execute function return the error description in xml format in the variable dsXML 
    'which contains the message code and message description
    'to show internationalized message in screen get the message desc using 
    'built in methods in the TTXMLMessage.vb
    'for usage of the TTXMLMessage.vb go thro the function DisplayMessage

    'This dataset will hold the columns of the screen text boxes other than lookup fields 

    'objXmlMsg is required to get the internatiolized message from the generated xml file at runtime(execution of the page)

    'Change to OM object is done in the Class OM_UI_Screen.vb

    'this variable used to declare the page controls and Toolbar from search page
    'Used in WFSearchInitialization

#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init

        Try

            InitializeComponent()

        Catch Ex As Exception
            ' Every handler follows this pattern: the exception is published, the localised
            ' message is placed in Session("TTErrMsg") for the error page, and the user is
            ' redirected there.
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


#Region "Code pertains to ASPX event"
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        '''Create a Onload Action for the client side
        '''onload action would be registered as a startup script on each page
        Dim strScript As String

        Try

            ' Session.Timeout is in minutes, so it is scaled to milliseconds for setTimeout; a
            ' 20-minute timeout gives 20 * 60 * 1000 = 1,200,000 ms. The timer restarts on every
            ' request, because each response registers it again.
            strScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", strScript)

            ' In VB a missing session entry compares equal to "", so a lost session also sends the
            ' user to login. Exit Sub skips all screen loading; no dataset or storage is touched.
            If Session("evUsrId") = "" Then
                strScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If


            If Not IsPostBack Then
                'check whether the created screen has child page
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' The child-page check runs only on the first load; postbacks rely on the value
                ' kept in ViewState.
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' Set before FuncisMnuValid and the audit call, which both take it as the key.
            Session("UNQID") = Session.SessionID.ToString
            '17-08-2008
            'On the page load event the function FuncisMnuValid is called passing the last accessed time.
            'This function checks whether the time gap from last accessed time to current date time 
            'is more than allowed idle timeout for the user(which is retrieved from User Profile) 


            Dim StrArrRtnMsg() As String
            ' Element 0 is "-1" when access is valid; otherwise element 1 carries the message
            ' text. The access time is sent as the formatted date, two spaces, then the time of
            ' day.
            StrArrRtnMsg = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)


            '''The data in the Hidden variables should get clear during the btn Up or Btn Close
            If StrArrRtnMsg(0) <> "-1" Then
                ' A failed check shows the message once and sets the flag. If the next request
                ' still fails with the flag set, the page is left through ProcBtnUp. Both paths
                ' exit before any screen data is loaded.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    'If the error message already displayed and still the user clicks up the page will get fetched again
                    'in postback condition
                    'code to clear the data of a page

                    ProcBtnUp()

                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrArrRtnMsg(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If

            End If

            'code for making screen editable
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' The screen type is consumed once: it is copied to ViewState and the hidden
                ' field, then cleared from Session so a later page does not inherit it.
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If


            GetEntColFrmStorage()

            'In the postback condition, the overridden private variables from the ViewState are again passed
            ProcRefreshSessions()
            ' The OM task group is registered again on every request while ViewState holds one.
            If Me.ViewState("OMTaskGroup") <> vbNullString Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            If Not IsPostBack Then

                'hides the parent or close button based on the child page or not
                BtnParent.Visible = False
                BtnClose.Visible = False

                'If the operation tag is view then the dataset should not be initialized where the lookup 
                'values in the screen gets retained in the postback condition after re-direction 
                'from the child page
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    '15-05-2008
                    'When postback, the dataset got from the ViewState will not have the complete schema of the table in this reason 
                    'will be filled from the Storage
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                'settings for caption
                StrXmlCaption = FnXMLforCaption()

                'The function FnXMLforCaption() is defined in the Class OM_UI_Screen.vb
                'This function implements the internatiolizing of the controls in the screen
                'Go thro the same function to Know how the internationalization of the screen works

                Dim docCaption As System.Xml.XmlDocument
                ' The caption XML is loaded, filled with values, then serialised again. It is kept
                ' in ViewState so postbacks reuse it instead of calling FnXMLforCaption again.
                docCaption = New System.Xml.XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption


                ' The schema is kept in ViewState and handed back to objOMan on postbacks.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema


                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If


                ' BtnTriggered is set by the Parent and error-confirmation handlers before leaving
                ' a page. It is removed before its action runs, so the action happens on one load
                ' only.
                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")

                        Session.Remove("PrntIDs")
                        Dim StrPrntTlBarAXN As String

                        ' The parent toolbar action is stored under this page's prefix. If it is
                        ' empty, the rest of the load is skipped, including the final storing of
                        ' the collection and dataset.
                        StrPrntTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        'If parent toolbar value is blank, no action 
                        If StrPrntTlBarAXN = "" Then Exit Sub

                        FnChangeColValues("evOprtnTag", StrPrntTlBarAXN, False)

                        GetEntColFrmStorage()


                        GetDsfldsFrmSession()
                        ' Session("Dsflds") briefly holds the dataset saved under the page prefix.
                        ' After the toolbar action, dsFlds is taken from it and the key is
                        ' removed. The controls are then refilled from that dataset.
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


                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        'hides the parent or close button based on the child page or not
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        'hides the parent or close button based on the child page or not
                        BtnClose.Visible = True
                        ' "Z" or an empty toolbar value means no pending action, so the screen is
                        ' reset through the cancel action.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim objRtn
                    objRtn = FnPageInitFuncs()

                    ' FnPageInitFuncs returns "-1" on success. Any other value shows a message for
                    ' the current operation tag, and the flag is set so that a repeat request
                    ' leaves the page.
                    If objRtn <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()

                    ' The current toolbar value is prepended with a "#" separator. For example,
                    ' ToolTxt "A" and an empty field give "A#"; a second load with "M" then gives
                    ' "M#A#".
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value


                    ' Remembers the task group in force after the first load.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If


            Else
                'in postback condition, the  dataset should be retained from the session 

                'postback condition
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema


                GetEntColFrmStorage()

                GetDsfldsFrmSession()

            End If


            ' This runs on every request that reaches it, so the next postback's storage reads see
            ' the current collection and dataset.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        '''clears the Toolbar value and any other session if exists

        Dim strScript As String
        Try

            Dim StrpageNamePrfx As String
            StrpageNamePrfx = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' These prefixed keys are removed only after Page_Load has read them on the first
            ' load, so they apply to a single visit.
            If Not IsPostBack Then
                If Not Session(StrpageNamePrfx & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrpageNamePrfx & "PrntTlBarAXN")
                End If
                If Not Session(StrpageNamePrfx & "CALLED") Is Nothing Then
                    Session.Remove(StrpageNamePrfx & "CALLED")
                End If
            End If
            ' Skipped when a script under the key "ExecuteTask" is already registered for this
            ' request.
            If IsStartupScriptRegistered("ExecuteTask") = False Then
                FnExecuteTask(True)
            End If

            strScript = "<script language=JavaScript>"
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            ' fnOnProcessEnd is registered on every request that reaches this point.
            RegisterStartupScript("OnProcessEnd", strScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Code pertains to Toolbar event"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Runs whichever toolbar action letter the client put in ToolTxt.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick


        Dim ObjReturn As Object
        Dim StrSplValue As String
        Try

            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            ' FnUIEventRtnFuncs returns "-1" on success.
            ObjReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If ObjReturn <> "-1" Then
                ' The "True#btnHidden" form is split on "#" by the error-message handler. That
                ' handler resets the flag to "True" and puts focus back on btnHidden.
                Me.ViewState("IsFromEvent") = "True#" + "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)

                Exit Sub
            End If
            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            ' A non-empty special value is registered as a startup script exactly as given, and
            ' nothing after it runs.
            If FnRtnColValue("evOMSplValue") <> "" Then

                'If the special function call from the Server Click event named SplFunc
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrSplValue)
                Exit Sub
            End If


        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick

        Try


            ' "1" in the hidden error field means the message was dismissed. Both toolbar fields
            ' go to "Z" and the previous action is restored instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then

                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()

                Exit Sub
            End If

            FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' Read and removed by the next first load of the page, which then replays the parent
            ' toolbar action.
            Session("BtnTriggered") = "BtnParent"

        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " Code pertains to ASPX events"
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick

        Try
            ProcBtnClose()

        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Code pertains to Hidden GO Button"

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick

        Try

            FnGetIt()

        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region " Code pertains to Hidden Error Message Button "
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick

        Dim StrErrValue As String
        Dim ArrStr() As String
        Try

            StrErrValue = HdnErrMsgvalue.Value

            ' "Y" means the user confirmed the message. The override flag lets the previous action
            ' run again with the same toolbar value. The hidden field is cleared so the answer is
            ' not reused on a later postback.
            If StrErrValue = "Y" Then

                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)

                HdnErrMsgvalue.Value = ""

                Exit Sub

            ElseIf Me.ViewState("IsFromPostBack") = "True" Then


                ' Reached when a message came from the access check or from page initialisation.
                ' The page is left, and a child page marks BtnUp so its parent replays its action.
                ProcBtnUp()

                If IsChildPage Then

                    Session("BtnTriggered") = "BtnUp"

                End If


                ' Reset so the next failure shows its message again rather than leaving the page.
                Me.ViewState("IsFromPostBack") = "False"

                Exit Sub

            ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then

                ' A value with a control name after "#" both restores the flag and sets focus. For
                ' example, "True#btnHidden" gives "True" and focus on btnHidden.
                ArrStr = Me.ViewState("IsFromEvent").Split("#")

                Select Case ArrStr.Length

                    Case 0
                        Me.ViewState("IsFromEvent") = "False"
                    Case 1

                        Me.ViewState("IsFromEvent") = ArrStr(0)

                    Case 2

                        Me.ViewState("IsFromEvent") = ArrStr(0)

                        SetFocus(ArrStr(1))


                End Select

            End If

            ' A message raised by an event handler only clears the event flag. Every other message
            ' restores the toolbar action that was in force before it.
            If Me.ViewState("IsFromEvent") <> "True" Then

                'If error message is displayed for the Process toolbar ActionTag value then
                'the passed toolbar action at the GET time is assigned to ActionTag value 
                'and executed after error message
                If ToolTxt.Value = "C" Then
                    'assinging the Toolbar status - 
                    'Toolbar status will be used for refreshing the page
                    'when in postback condition 
                    If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then


                        If blnHasChildPage Then
                            ' For a Process message on a page with children, the current tag is
                            ' kept aside and the action to restore becomes "M".
                            Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            Me.ViewState("PreTBAction") = "M"

                        End If

                    End If
                End If


                FnRetriveFromDs()

                'code for actiontag post back
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                ToolTxt.Value = Me.ViewState("PreTBAction")

                FnRecModifyStatus(True)

                FnChangeToPreTBAction()
            Else

                Me.ViewState("IsFromEvent") = "False"

            End If


        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Only per-request fields are cleared here; ViewState and Session entries are left as
            ' they are.
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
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
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch Ex As Exception
            ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
