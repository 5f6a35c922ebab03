Imports System.ComponentModel
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

#Region " Page Events "

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Err.Number and Err.Description still hold this exception inside the Catch; the
            ' message travels to the error page through session.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Put user code to initialize the page here
        Dim strSessionExp As String
        Dim arrRetVal() As String
        Dim strLoginScript As String
        Dim xmlNew As System.Xml.XmlDocument
        Dim objRtnVal As Object
        Try

            'This line is added for session Expire when the user is idle for more than specified time in web.config file.
            strSessionExp = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CInt((Me.Session.Timeout * 60 * 1000)) & ")</script>"
            ' Session.Timeout is in minutes, so 20 minutes gives 20 * 60 * 1000 = 1200000 ms
            ' before FnSessionEnded runs on the client.
            Page.RegisterStartupScript("SessionExp", strSessionExp)

            ' A missing session value compares equal to "" in VB, so an expired session also goes
            ' to login, and the rest of the load is skipped.
            If Session("evUsrId") = "" Then
                strLoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", strLoginScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'Indicates if this is the first time for the page to load
            If Not IsPostBack Then

                'Checks the Page QryString Value(PageNo) to check whether it is  Parent or child Page and Enable the Close dropdown option in the Toolbar and sets whether the page is current page or not.
                FnVerifyChildPage()

                'INITIALISE ALL THE SESSION VALUE DECLARED BY THE PAGE.
                FnInitScrSessions()

            Else

                'Retriving from Property Bag if previous Access is from  ChildPage.
                IsChildPage = ViewState("IsChildPage")

            End If

            ' Assigning Session Id into Session("Unqid") for the page to insert into database
            Session("UNQID") = Session.SessionID

            'Calls Function to check the Page Right of the user
            arrRetVal = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                   FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            'Check whether Page is disabled or not
            If arrRetVal(0) <> "-1" Then
                'If the page is already visited and came back again to the page then enables all button
                If ViewState("IsFromPostBack") = "True" Then
                    ' A repeat visit to a refused page skips the message and goes straight up to
                    ' the previous page.
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = arrRetVal(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If

            'Sets Screen is Modal 
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' evScrType is cleared once copied, so it applies only to this page; ViewState
                ' keeps it for later postbacks.
                ViewState("ScrType") = Trim(Session("evScrType"))
                'Fail Safe
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            'Function to Pass Session Parameters to UI Manager
            ProcRefreshSessions()

            If Not IsPostBack Then

                'Disable Parent Button in Child Pages
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If

                'Disable Close Button in Parent Page
                BtnClose.Visible = False

                'Fill the dsfilds from database and set the property bag(view state) if it is a fresh/modify mode(This is done only in input activity) 
                'otherwise collect the dataset from the session(only in input activity).this is executed only in input activity.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                'This function will do the following activities according to the parameters.
                'Passing Values Into HiddenFields to find Change in TranId/ModeId.
                ProcAsgnEntValues()

                'Function: To Generate Xml caption with Screen Field Value.
                'caption passed byRef is changed in called function since object of XmlDocument is Passed by Reference.
                StrXmlCaption = FnXMLforCaption()

                'Function: To Assign the Value into Captions.
                xmlNew = New System.Xml.XmlDocument
                ' A caption string that is not well-formed XML throws here and goes to the error
                ' page.
                xmlNew.LoadXml(StrXmlCaption)

                'Function: To Assign the clientside value into serverSide value.
                ProcAsgnValToCaptn(xmlNew)

                'Function: To Return The Changed Caption Value.
                StrXmlCaption = xmlNew.InnerXml

                'Function: To Pass Caption XML to UI Manager
                objOMan.ScrXmlCaption = StrXmlCaption

                'SAM will be passing Xml Schema and Xml Caption through ViewState to Right Management
                'So ViewState("StrXmlCaption") is used to restore the XmlCaption value,when ever IsPostBack
                ViewState("StrXmlCaption") = StrXmlCaption


                ' Functions returns the dataset structure in the form of XMLstring. 
                StrDetXmlSchema = dsFlds.GetXmlSchema

                'Function: To Pass ScreenXML to UI Manager
                objOMan.ScrXmlSchema = StrDetXmlSchema

                'SAM will be passing Xml Schema and Xml Caption through ViewState to Right Management
                'So ViewState("StrDetXmlSchema") is used to restore the ScreenXml value,when ever IsPostBack
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Audit Trail for Page Access 
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), _
                FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                ' The purpose list is filled only on first load; the DropDownList keeps its items
                ' across postbacks through view state.
                FnFillcombo(CBOPurpose, "BRSBRIDFETCH")

                'If the Page is opened in View mode,then it checks whether the fetching tran is select/modify in previous page and opens 
                'the page with all values in the screen.In input activities this function populate datas from Session variables  
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'Button Action Is Triggered That in MasterTrn
                If Not Session("BtnTriggered") Is Nothing Then

                    ' BtnTriggered is set by a button click and read on the next first load; it is
                    ' removed before acting so the action runs only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strPrntTlBarAXN As String
                        strPrntTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strPrntTlBarAXN = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", strPrntTlBarAXN, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") briefly holds the parent's dataset so it survives
                        ' FnExecuteTask and FnToolbarActions; it is copied back into dsFlds and
                        ' removed, so it never outlives this request.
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
                    'Check whether the Page is Child Page
                    If IsChildPage Then
                        BtnParent.Visible = True
                        'Initalize the DataSet
                        FnInitDataset()
                        'Dataset filled With Session Values
                        FnRetSessionVar()
                    Else
                        'Enable Close Button in parent
                        BtnClose.Visible = True
                        'Cancel Action is called to delete the temp file. So that when open from top menu then it is in fresh mode
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If

                    objRtnVal = FnPageInitFuncs()
                    ' "-1" is the success value; anything else is treated as an error and stops
                    ' the load after the message page is shown.
                    If objRtnVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        'Call the function to show the error page
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    'Retrieve the Values From the DataSet into the Screen Fields
                    FnRetriveFromDs()

                    'code added for change the toolbar status at the beginning
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' The task group set at first load becomes the default; HdnDynTlBrChange above
                    ' is prefixed with the toolbar value, e.g. "A" and "X" give "A#X".
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If

            Else

                'Retrieving Screen & Dataset Schema from Property Bag
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")

                'Retriving And Passing XmlSchema to OM
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Runs on first load and postback, but any Exit Sub above (no login, no page right,
            ' empty parent action, failed init) skips saving state.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()


        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim strScript As String, strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            'Removing the Parent Toolbar Action and Parent Page Loaded Session Value If the Page is Refreshed
            If Not IsPostBack Then
                ' Page_Load has already used the parent toolbar action, so removing it here stops
                ' a browser refresh from replaying it.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            'Checking whether the function is called/loaded or not.  
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                'Execute Task Function is Started
                FnExecuteTask(True)
            End If

            'THIS SCRIPT IS REQUIRED IE6 OR LATEST BROWSER
            If ViewState("OMTaskGroup") <> Nothing Then
                ' Re-registered on every render because startup scripts do not persist;
                ' FnExecuteTask(True) above runs only if no "ExecuteTask" script was registered
                ' earlier in the request.
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)

            End If

            'Client Script of On Process End Function
            strScript = "<script language=JavaScript>"
            ' The pieces join to "<script language=JavaScript>fnOnProcessEnd();</script>",
            ' registered on every load and postback.
            strScript += "fnOnProcessEnd();<"
            strScript += "/script>"
            Page.RegisterStartupScript("OnProcessEnd", strScript)

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Button Events "

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try

            'Function to Process ToolBar Action
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objRtnVal As Object
        Dim StrMsg As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            'Function: For Calling of Activity Related Validation Functions
            objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            'Checks If serverside function return any errormessage then show the error page
            If objRtnVal <> "-1" Then
                'IsFromEvent contains value eventname(btnHidden) if error occurs, other wise if error not occurs it will set to false
                ViewState("IsFromEvent") = "True#btnHidden"

                ' On error the screen fields are not refreshed from the dataset; only the task
                ' group is recomputed.
                FnShowMsgPage(ToolTxt.Value.Trim, False)

                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            'Retrieving the Values From the DataSet into the Screen Fields
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            ' evOMSplValue is registered as given, so it must already be complete script markup.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrMsg = FnRtnColValue("evOMSplValue")
                Page.RegisterStartupScript("btnHidden", StrMsg)
            End If

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            'Checking the Error Msg Value Whether It Contains Value of "1" means the function triggered OnChange for GH.
            'Then It is Reverted to Previous Tool Bar Action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()

            Else
                'Function to Process GotheHandle Values 
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)

            End If

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is set after ProcBtnUp and is read by Page_Load on the next first load.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
