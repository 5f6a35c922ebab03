Imports System.Web
Imports System.Web.HttpContext
Imports System.Threading.Thread
Imports TTDateWeb.TTControl
Imports System.Data.SqlClient
Imports System.Web.UI
Imports WELNONO.SAM.ClsSecurity
Imports System.Xml
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Partial Public Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

  Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
    Try
      InitializeComponent()
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      ' Err.Number and Err.Description reflect the caught exception. Redirect ends the response,
      ' so nothing after it in this handler runs.
      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub
  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      Dim StrMsgSession As String        'This session is used to Display Timeout Message and redirect to HomePage after the specified time interval
      Dim StrScrptRunAtClnt As String    'Variable used to hold client side code
      Dim StrDateFrmt As String
      ' Session.Timeout is in minutes, and setTimeout wants milliseconds. For example, 20 minutes
      ' gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs on the client.
      StrMsgSession = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
      'Registers Client side Script to display Session Timeout Message and redirect the user to HomePage
      RegisterStartupScript("SessionExp", StrMsgSession)

      'Checks if a Smart Swicth User exists, if not redirect to LoginPage
      If Session("evUsrId") = "" Then
        ' Session returns an Object, and in Visual Basic a missing value compares equal to "". So
        ' a user id that was never set also ends here, and the request stops before any menu
        ' check.
        StrScrptRunAtClnt = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
        RegisterStartupScript("Login", StrScrptRunAtClnt)
        blnSkipPostBackEvents = True
        Exit Sub
      End If

      'Implements the check changes to display read only message
      If IsPostBack = False Then
        'Verifies if a page is a parent page or child page
        FnVerifyChildPage()

        'Initializes Local Session Variables used in the Page
        FnInitScrSessions()
      Else
        ' Page fields start fresh on every request, so the child-page flag is read back from view
        ' state. If it is missing, it becomes False.
        IsChildPage = Me.ViewState("IsChildPage")
      End If

      ' This key is passed to both the menu check and the audit insert, so it is set before either
      ' runs.
      Session("UNQID") = Session.SessionID

      Dim arrScrOMTask() As String  'Variable used to hold the OM Task If Defined for the Current Screen and User
      ' The timestamp is the formatted date, two spaces, then TimeOfDay, for example "<date>
      ' 14:05:09.1234567". The page id is part 1 of the hidden query value. Part 2 is the parent
      ' key prefix used elsewhere.
      arrScrOMTask = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

      ' "-1" lets the page build normally. Any other result needs at least two elements, because
      ' element 1 is shown as the message.
      If Not arrScrOMTask(0) = "-1" Then

        ' The first such request shows the message page and sets the flag. The next one goes back
        ' up through ProcBtnUp. The flag is also set when FnPageInitFuncs does not return "-1".
        If Me.ViewState("IsFromPostBack") = "True" Then
          ProcBtnUp()
          Exit Sub
        Else
          Me.ViewState("IsFromPostBack") = "True"
          StrRtnErrMsg = arrScrOMTask(1)
          FnShowMsgPage("PB", False)
          blnSkipPostBackEvents = True
          Exit Sub
        End If
      End If

      'Screentype has to be retrived and stored in session variable for every post back
      If Session("evScrType") <> Nothing And Not Trim(CType(Session("evScrType"), String)) = "" Then
        Me.ViewState("ScrType") = Trim(CType(Session("evScrType"), String))
        Session("evScrType") = ""
        HdnScrType.Value = Trim(CType(Me.ViewState("ScrType"), String))
      End If

      GetEntColFrmStorage()

      'Updating Visited Screens info
      ProcRefreshSessions()

      'Authorization Button click event will not reach the server when page init event is used
      'So page init event is replaced with page load
      If IsPostBack = False Then
        'To set the Parent Button Visibility
        If Not IsChildPage Then
          ' Both buttons start hidden. Only non-view formats (tag not starting with "V") show one
          ' of them again: Parent on a child page, Close otherwise.
          BtnParent.Visible = False
        End If

        BtnClose.Visible = False

        'Give access to View Formats i.e screens which has PV tag enabled, will come in QueryString mode and has to and should access the database
        '   and retrieve a record or set of records to display
        'There should not be ne provision to the user to perform operations which involves data manipulations for VIEW screens, Insert,Update,Delete....
        'Temporarily we are using Operational tag PV to identify view formats
        If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
          ''Creates and Initializes DataSet inside App Logic 
          FnInitDataset()

          'Initializes Local Variables used in the Page
          'In first time if we want to initialize we have to use all valid operations/Objects and groups related to Screen
          'As screen default button is Load Click so initialize with its OM task groups else initialize according to button tag
          procInitEntVar()
        Else
          'If screen is view formats i.e op tag PV and available in xml in session object we have to retrieve from there on page spost backs 
          'In case of Q formats(only query ops in tool bar with initial query task tags ) also retrieve from session variable
          GetDsfldsFrmSession()
        End If

        'To assign the Values of Entity Columns to Html tags
        ProcAsgnEntValues()

        'To Bind the Caption data to Html Server Controls
        StrXmlCaption = FnXMLforCaption()
        Dim XmlDoc = New XmlDocument
        XmlDoc.LoadXml(StrXmlCaption)
        ProcAsgnValToCaptn(XmlDoc)

        ' The captions are applied to the XML, then kept in view state along with the schema
        ' (179). Postbacks restore both there without rebuilding the dataset.
        StrXmlCaption = XmlDoc.InnerXml
        objOMan.ScrXmlCaption = StrXmlCaption
        Me.ViewState("StrXmlCaption") = StrXmlCaption

        'Extracts the Schema from the DataSet and Assigns to a Variable
        StrDetXmlSchema = dsFlds.GetXmlSchema()
        objOMan.ScrXmlSchema = StrDetXmlSchema
        Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

        'Creates Inserts the Audit Trail Information
        'Every screen audit info is inserting into audit trail and master tables based  on tag
        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")  'Default audit is insert, in History screen the audit is update
        Dim StrDateFormatt As String = Format(TTDPlcMatDtL.Text, Global_asax.DateFormat)
        Dim StrDateFormat As String = Format(TTDLstPaiddtl.Text, Global_asax.DateFormat)

        'Menu item screen mapped to view formats will always come in query string
        'Give access to View Formats i.e screens which has PV tag enabled, will come in QueryString mode and has to and should access the database
        '   and retrieve a record or set of records to display
        'There should not be ne provision to the user to perform operations which involves data manipulations for VIEW screens, Insert,Update,Delete....
        'Temporarily we are using Operational tag PV to identify view formats
        If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
          ProcViewPgOpenAction()
        End If

        Dim strParentTBAction As String
        'This block of code will execute when user clicks parent button and subsequent pages.
        If Not Session("BtnTriggered") Is Nothing Then
          ' The flag is set after ProcBtnUp in BtnParent_ServerClick. It is removed before acting,
          ' so a failure partway through cannot replay the action on the next load.
          If Session("BtnTriggered") = "btnGetIt" Then
            Session.Remove("BtnTriggered")
            FnGetItAction()
          ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
            Session.Remove("BtnTriggered")
            Session.Remove("PrntIDs")
            ' The parent page's id (part 2 of the hidden query value) prefixes the session keys
            ' for its toolbar action and dataset. If no action was stored, this returns before the
            ' storage writes at the end of Page_Load, so nothing is saved for this request.
            strParentTBAction = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
            If strParentTBAction = "" Then
              Exit Sub
            End If
            FnChangeColValues("evOprtnTag", strParentTBAction, False)

            GetEntColFrmStorage()
            GetDsfldsFrmSession()
            ' The parent's dataset is parked under "Dsflds" while the task and toolbar actions
            ' run. It is then restored into dsFlds and removed, and the columns are read from it
            ' again.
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

        If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then

          'Give access to View Formats i.e screens which has PV tag enabled, will come in QueryString mode and has to and should access the database
          '   and retrieve a record or set of records to display
          'There should not be ne provision to the user to perform operations which involves data manipulations for VIEW screens, Insert,Update,Delete....
          'Temporarily we are using Operational tag PV to identify view formats
          If IsChildPage Then
            BtnParent.Visible = True
            FnInitDataset()
            FnRetSessionVar()
          Else
            BtnClose.Visible = True
            ' "Z" or an empty toolbar value means no current action, so the screen is reset with
            ' the cancel action.
            If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
              ProcCancelAction()
            End If
          End If

          Dim ReturnVal As Object
          ReturnVal = FnPageInitFuncs()
          ' Here "-1" means the init functions succeeded. Any other value shows the message page,
          ' typed by the first letter of the operation tag.
          If ReturnVal <> "-1" Then
            Me.ViewState("IsFromPostBack") = "True"
            FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
            Exit Sub
          Else
            FnRetriveFromDs()

            ' The current toolbar value is pushed in front of the previous chain. For example, "A"
            ' with an existing "Z" gives "A#Z".
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value


            ' The initial task group is kept as the default to return to after later toolbar
            ' actions.
            Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
          End If
        End If
      Else
        StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
        StrXmlCaption = Me.ViewState("StrXmlCaption")
        objOMan.ScrXmlCaption = StrXmlCaption
        objOMan.ScrXmlSchema = StrDetXmlSchema
        GetEntColFrmStorage()
        GetDsfldsFrmSession()
      End If

      ' The entity columns and dataset are saved on every request that reaches this point. The
      ' early Exit Sub paths above skip this save.
      AsgnEntColintoStorage()
      AsgnDsfldsintoSession()
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub

  Private blnSkipPostBackEvents As Boolean = False
  Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
    If blnSkipPostBackEvents Then Exit Sub
    MyBase.RaisePostBackEvent(sourceControl, eventArgument)
  End Sub

  Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
    Try
      Dim strOnProceedEnd As String
      Dim StrPrntPgId As String

      StrPrntPgId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

      ' PreRender runs after Page_Load, so the parent's toolbar action and CALLED marker are read
      ' during load and then dropped. They are used for one fresh load only.
      If Page.IsPostBack = False Then
        If Not Session(StrPrntPgId & "PrntTlBarAXN") Is Nothing Then
          Session.Remove(StrPrntPgId & "PrntTlBarAXN")
        End If

        If Not Session(StrPrntPgId & "CALLED") Is Nothing Then
          Session.Remove(StrPrntPgId & "CALLED")
        End If
      End If

      ' This check keeps the task script from being registered a second time if it was already
      ' added during this request.
      If Not IsStartupScriptRegistered("ExecuteTask") Then
        FnExecuteTask(True)
      End If

      If Me.ViewState("OMTaskGroup") <> Nothing Then
        ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
      End If

      'To execute OM code on page, turn off enableprocessing in Page Load 
      strOnProceedEnd = "<script language=JavaScript>"
      ' fnOnProcessEnd runs at client startup on every rendered response. It pairs with
      ' fnOnProcessStart set on the hidden button.
      strOnProceedEnd = strOnProceedEnd + "fnOnProcessEnd();<"
      strOnProceedEnd = strOnProceedEnd + "/script>"
      RegisterStartupScript("OnProcessEnd", strOnProceedEnd)
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub

  Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
    Try
      FnToolbarActions(ToolTxt.Value.Trim, False)
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub
  Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
    Try
      ' The attribute is added during this click, so it only appears in markup rendered after this
      ' postback.
      btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

      Dim ReturnVal As Object
      ReturnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
      If ReturnVal <> "-1" Then
        ' The flag holds "True", a '#', and the name of the control whose event returned a
        ' message.
        Me.ViewState("IsFromEvent") = "True#btnHidden"
        FnShowMsgPage(ToolTxt.Value.Trim, False)
        FnGetOMTaskGroup(dsFlds)
        Exit Sub
      Else
        FnRetriveFromDs()
        FnAssgnSessValFrmOM()

        ' The OM special value is registered as a startup script exactly as returned, so it must
        ' already be a complete script block.
        If Not FnRtnColValue("evOMSplValue") = "" Then
          Dim OMHdnText As String
          OMHdnText = FnRtnColValue("evOMSplValue")
          RegisterStartupScript("btnHidden", OMHdnText)
        End If
      End If
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub
  Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
    Try
      ' An error flag of "1" resets both the current and previous toolbar values to "Z" before
      ' reverting to the prior action. Otherwise the typed toolbar action runs.
      If HdnErrMsgvalue.Value = "1" Then
        ToolTxt.Value = "Z"
        PrevToolTxt.Value = "Z"
        FnChangeToPreTBAction()
      Else
        FnGHUToolBarAction(ToolTxt.Value.Trim, False)
      End If
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub
  Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
    Try
      ProcBtnUp()
      ' The flag is read on the next initial load of this page class and triggers the parent
      ' toolbar replay there.
      Session("BtnTriggered") = "BtnParent"
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub
  Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
    Try
      ProcBtnClose()
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub
  Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
    Try
      FnGetIt()
    Catch ex As Exception
      Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

      Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
      Response.Redirect("/Includes/TTErrPage.aspx")
    End Try
  End Sub

End Class
