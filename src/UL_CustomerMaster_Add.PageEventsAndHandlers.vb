' Runs the request lifecycle of a customer master entry form: Init, Load, PreRender and the server
' clicks of hidden buttons. Page_Load sends users with no session user to the login page and
' checks menu access. It then restores screen state from storage and session. On a first load it
' builds the dataset, captions and schema, fills the drop-down lists and rewrites date boxes, and
' it may replay a button action that caused the reload. State crosses requests through ViewState
' and through Session entries, some keyed by a page id. If Page_Load sets blnSkipPostBackEvents,
' RaisePostBackEvent drops that request's control events. Each handler publishes exceptions,
' stores a message in Session("TTErrMsg") and redirects to a shared error page.
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Web

Imports TTDateConverter.TTDateConverter
Imports WELNONOFRW.FRW.TTErrorHandler.TTException
Imports WELNONOFRW.FRW.TTErrorHandler.ExceptionManager

Imports TTDateWebControl


Imports System.Web.HttpServerUtility
Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTFieldValidation
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDate
Imports WELNONOFRW.FRW.TTKeyField
Imports WELNONOFRW.FRW.TTText
Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            InitializeComponent()
        Catch objException As Exception
            ' The single-argument Response.Redirect ends the current response, so nothing runs
            ' after this error path.
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strScript As String
        Try
            ' Session.Timeout is in minutes, and setTimeout needs milliseconds. A 20-minute
            ' timeout gives 20 * 60 * 1000 = 1,200,000 ms, after which the client-side
            ' FnSessionEnded runs.
            strScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strScript)
            Dim strBtnUpScript As String
            Dim strXmlNMStyle As String
            Dim xmldoc As System.Xml.XmlDocument
            ' A missing session entry also equals "" under VB string comparison. In that case the
            ' login redirect script is registered, and the skip flag stops any button or control
            ' event of this postback from reaching its handler.
            If Session("evUsrId") = "" Then
                strBtnUpScript = "<SCRIPT language='javascript'>" & "FnLinkUp('/UI_login.aspx')" & "</SCRIPT>"
                RegisterStartupScript("Login", strBtnUpScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' Only the first request works out the child-page status and sets up the screen
            ' sessions. Postbacks read the flag back from ViewState.
            If IsPostBack = False Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID
            ' Segment 1 of the hidden page value identifies the screen for the menu check, while
            ' segment 2 is used elsewhere as a prefix for session keys. An element 0 of "-1" means
            ' the check passed; any other value puts the message in element 1.
            Dim strchk() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If strchk(0) <> "-1" Then
                ' A failed check is handled in two passes. The first shows the message page and
                ' marks IsFromPostBack. Any later failing request then goes straight to ProcBtnUp
                ' instead of showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strchk(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' The screen type passed through the session is used only once. It is copied into
            ' ViewState and the hidden field, then cleared so that another page does not pick it
            ' up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            ' The child menu is rebuilt for the current toolbar value only when an earlier step
            ' left DoLdCMenu set to "Y".
            If Me.ViewState("DoLdCMenu") = "Y" Then
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
            If IsPostBack = False Then
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag beginning with "V" marks view mode. In that mode the dataset
                ' fields come from the session instead of a fresh dataset.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()

                ' The caption XML is parsed so that values can be written into it, then serialized
                ' back. Malformed XML makes LoadXml throw, which leads to the error page.
                xmldoc = New System.Xml.XmlDocument
                xmldoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmldoc)
                StrXmlCaption = xmldoc.InnerXml

                ' Captions and schema are cached in ViewState so that postbacks can rebuild
                ' objOMan without generating them again.
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOTitleShrtDescr, "TSD")
                ' A date box whose text already parses as a date is reformatted to
                ' Global_asax.DateFormat. Text that does not parse is left as typed.
                If IsDate(TTDDOB.Text) Then TTDDOB.Text = Format(CDate(TTDDOB.Text), Global_asax.DateFormat)
                If IsDate(TTDExpemFr.Text) Then TTDExpemFr.Text = Format(CDate(TTDExpemFr.Text), Global_asax.DateFormat)
                If IsDate(TTDExpemto.Text) Then TTDExpemto.Text = Format(CDate(TTDExpemto.Text), Global_asax.DateFormat)
                FnFillcombo(CBOGender, "Gendr")
                FnFillcombo(CBOGradeLevel, "CUSGRdLVL")
                FnFillcombo(CBOCustomerType, "CUSTYPE")
                FnFillcombo(CBOWhetherRepatriate, "com")
                If IsDate(TTDDtOfLeaving.Text) Then TTDDtOfLeaving.Text = Format(CDate(TTDDtOfLeaving.Text), Global_asax.DateFormat)
                If IsDate(TTDDtOfLandingIndia.Text) Then TTDDtOfLandingIndia.Text = Format(CDate(TTDDtOfLandingIndia.Text), Global_asax.DateFormat)
                FnFillcombo(CBOAcctCyID, "CY")
                FnFillChkList(CKLChargeId, "LCharge", HDNAcctCharge)
                FnFillcombo(CBOIncTaxReq, "ITREQ")
                FnFillcombo(CBOEducation, "Edu")
                FnFillcombo(CBOOccupation, "Occu")
                FnFillcombo(CBOProffession, "Prof")
                FnFillcombo(CBOEmployedIn, "EmpIn")
                FnFillcombo(CBOGrade, "Grade")
                FnFillcombo(CBOAnnualIncome, "AInc")
                FnFillcombo(CBOHeadofthefamily, "Com")
                FnFillcombo(CBOWhetherStaff, "CusCat")
                FnFillcombo(CBOMaritalStatus, "Marital")
                FnFillcombo(CBOSurType, "SURTYPE")
                FnFillcombo(CBOTitle, "TSD")
                FnFillcombo(CBODepndReln, "RelTy")

                If IsDate(TTDDepndDOB.Text) Then TTDDepndDOB.Text = Format(CDate(TTDDepndDOB.Text), Global_asax.DateFormat)
                ' These three controls post back when their value changes, so the server can react
                ' during that request.
                TXTConstCode.AutoPostBack = True
                TXTPrdID.AutoPostBack = True
                CBOCustomerType.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                '==========================================================
                '' Checking for Existence of session variable "BtnTriggered"
                '' is the indicator that the current page is being loaded 
                '' because of a Btn Click.
                '' If Yes then Page Load for Link Up has to do special
                '' actions since OnClientClick is not allowing the server
                '' to fire up.
                '==========================================================
                If Not Session("BtnTriggered") Is Nothing Then
                    ' The trigger is removed before the action runs, so a later first load cannot
                    ' replay it.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        '' Reaching Here means that BtnUp is clicked to
                        '' Get into the Parent Screen. The Siginificance of
                        '' Session variable PrntIDs is that while Retaining
                        '' the Key Field Values we are not retaining the 
                        '' Key field values of Child Screens. we are retaining 
                        '' key field values of the parent screens.
                        Session.Remove("BtnTriggered")
                        ' The earlier toolbar action of the parent is stored under the
                        ' page-id-prefixed "PrntTlBarAXN" key. If it is empty, the whole remaining
                        ' load is skipped, including the state saving at the end of the Try block.
                        Session.Remove("PrntIDs")
                        Dim StrPrntOprTag As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrPrntOprTag = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrPrntOprTag, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The page-keyed copy of the dataset is moved into Session("Dsflds") so
                        ' that FnExecuteTask and FnRetriveFromDs work on the parent's data. It is
                        ' loaded into dsFlds and removed after the toolbar action.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")

                        ' A stored "U" is replayed as "Z", both in the operation tag and in the
                        ' toolbar value.
                        If ToolTxt.Value = "U" Then
                            FnChangeColValues("evOprtnTag", "Z", False)
                            ToolTxt.Value = "Z"
                        End If
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                'If the 1st char is V then the page to be displayed is Retrieval Page for Retrieve.****************************************
                'And the Page is view this disables the toolbar buttons disable the toolbar buttons
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    ' Child pages show the parent button and rebuild the dataset from session
                    ' values. Top-level pages show the close button and run the cancel action when
                    ' the toolbar value is "Z" or empty.
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If (ToolTxt.Value = "Z" Or ToolTxt.Value = "") Then
                            ProcCancelAction()
                        End If
                    End If

                    ' FnPageInitFuncs returns "-1" to let the load continue. Any other value shows
                    ' the message page for the first character of the operation tag and ends the
                    ' load.
                    Dim retVal As Object = FnPageInitFuncs()
                    If retVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value is added in front of the hidden value with "#"
                    ' between them. For example, "A" and "Z" give "A#Z".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                    'Asgn Default Task Group for Page Controls
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                ' On postbacks, objOMan gets its captions and schema back from ViewState, and
                ' storage is restored before any control event runs.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Entity values and the dataset are written back only by loads that reach this point.
            ' Every early Exit Sub above skips this step.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This flag is set only in Page_Load. When it is set, the override drops control events, but
    ''' the page still goes on to PreRender and render.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            Dim strBtnUpScript As String
            '=====================================================
            '' This Portion of the Code is to ensure that After a
            '' Page Load for Btn Click Page, should not be loaded
            '' recursively.
            '=====================================================
            Dim strPageID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' PreRender runs after Page_Load has read these page-keyed entries. Clearing them on
            ' first load means that each parent action and CALLED marker is used by one load only.
            If IsPostBack = False Then
                If Not Session(strPageID & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strPageID & "PrntTlBarAXN")
                End If
                If Not Session(strPageID & "CALLED") Is Nothing Then
                    Session.Remove(strPageID & "CALLED")
                End If
            End If
            '=====================================================


            '=============================================
            ''The following is to Excecute Any Scripts that
            ''were registered for Post Processing after 
            ''Current Page Load is Complete.
            '=============================================
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            ' Startup scripts do not persist between requests, so the stored task group is
            ' registered again on every render.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If
            ' The process-end script is registered on every render. It is the client-side
            ' counterpart of fnOnProcessStart.
            strBtnUpScript = "<script language=JavaScript>"
            strBtnUpScript += "fnOnProcessEnd();<"
            strBtnUpScript += "/script>"
            RegisterStartupScript("OnProcessEnd", strBtnUpScript)
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar action to run is whatever the client placed in ToolTxt before triggering
            ' this hidden button.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        '----------------------------------------------------
        ''Used to Refresh DropDownLists in the Page.
        '----------------------------------------------------
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" to continue. Any other value records "True#btnHidden"
            ' as the event source, shows the message page and reloads the task group from dsFlds.
            Dim retVal As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If retVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is sent to the client as a startup script under the
            ' "btnHidden" key. Only one such script is registered for each request.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrScript As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrScript)
                Exit Sub
            End If
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' When the hidden error flag is "1", both toolbar values are reset to "Z" and the
            ' previous toolbar action is restored instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' The trigger is set after ProcBtnUp, so an exception inside ProcBtnUp leaves it
            ' unset. Once set, the next first load of the page takes the parent-return branch in
            ' Page_Load.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
