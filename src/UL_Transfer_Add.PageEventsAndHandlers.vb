' Runs the page lifecycle and server-side events of a web form that edits one entity record, with
' its state kept in Session and ViewState between requests. Page_Load checks the login and the
' menu, restores the entity collection and the dataset, then runs a first-load path or a postback
' path before writing both back. PreRender registers the client scripts that every response needs.
' Hidden buttons and the account text box route toolbar actions, get-history-undo, Up/Close/GetIt
' and message replies through the same shared helpers. Each handler publishes any exception,
' stores a message in Session("TTErrMsg") and redirects to the error page.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports OM = OM_CustInfo
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONO.SAM
Imports System.Data
Imports System.Web


Partial Public Class UL_Transfer_Add
    Inherits System.Web.UI.Page


#Region " This private method, Page_Load handles the Loading of the page UL_Transfer_Add"


    ''' <summary>
    ''' Steps run in a fixed order: timeout script, login check, child-page state, menu check,
    ''' screen type, restoring the entity collection and dataset, the first-load or postback branch,
    ''' and finally writing the collection and dataset back. An Exit Sub taken earlier skips that
    ''' final write-back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Session.Timeout is in minutes and setTimeout needs milliseconds, so a 20-minute
            ' timeout gives 20*60*1000 = 1200000.
            Dim TimeOutMessage As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", TimeOutMessage)

            Dim ObjRtnMenu() As String
            Dim NewDate As Date
            Dim NewTimespan As TimeSpan

            ''If condition added for login
            If Session("evUsrId") = "" Then
                ' With no user id the client is sent to the login page, and blnSkipPostBackEvents
                ' stops any posted button or text-change handler from running on data that was
                ' never loaded.
                Dim StrLoginScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLoginScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ''Check the page is Postback (or) Not
            If Not IsPostBack Then
                ''Checking the Pages is child or Not
                FnVerifyChildPage()

                ''Initilize the Required Sessions
                FnInitScrSessions()
            Else
                ' FnVerifyChildPage runs only on the first request, so postbacks take the
                ' child-page flag from ViewState instead.
                Me.IsChildPage = Me.ViewState("IsChildPage")
            End If

            ''Session["UNQID"] Required for New Entity
            Session("UNQID") = Session.SessionID

            ''Validating the Menu
            ObjRtnMenu = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Element 0 equal to "-1" lets the load continue; any other value ends it here. On the
            ' first failure the message in element 1 is shown and IsFromPostBack is set; if the
            ' flag is already "True", the page goes up through ProcBtnUp instead.
            If Not ObjRtnMenu(0) = "-1" Then
                ''To initialize the error message on LookUp Applet
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ' btnHdnErrMsg_ServerClick checks this flag when the user answers the message,
                    ' goes up, and clears this page's EntColl and Dsflds session entries.
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ObjRtnMenu(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If

            ''Setting ScrType for Security Role
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                ' The screen type is used once: it is copied into ViewState and the hidden field,
                ' then blanked in Session so a later load does not pick it up again.
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            ''To get the Session variable to Present currentEntity Collection 
            GetEntColFrmStorage()

            ''To get the session contents
            ProcRefreshSessions()

            '' Action if the  Page is Not Postback
            If Not Page.IsPostBack Then

                '' If the page is not a child page then the "up" button is hiddem
                If Not IsChildPage Then
                    ' The Up button is shown again further down only for child pages outside view
                    ' mode.
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False

                '' Comments:Page load is not getting parent confirm
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' An operation tag starting with "V" reuses the dataset held in session; any
                    ' other tag builds a new dataset and new entity variables.
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                '' Creating the caption xml startup script
                StrXmlCaption = FnXMLforCaption()


                ''Setting the Xml Caoption to ScreenMangr_OmniBB control 
                Dim documents As New XmlDocument
                ' The caption XML is parsed so ProcAsgnValToCaptn can change its nodes, then
                ' serialised again. It is kept in ViewState because postbacks restore the caption
                ' from there instead of rebuilding it.
                documents.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(documents)
                StrXmlCaption = CType(documents.InnerXml, String)
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption


                '' Generating the XMl Schema for the Grid
                StrDetXmlSchema = dsFlds.GetXmlSchema

                ''Setting the Xml Schema to the ScreenMangr_OmniBB control 
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ' The grid schema comes from the dataset only on the first load and is restored
                ' from ViewState on postbacks.
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                '' Audit Tail
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                '' Filing Acronyms for Denominiation Fields.
                FnFillcombo(CBOCyID, "cy")

                ''Diplay Transaction Ledger Balance
                TTBIntAcctTxn.Language = Session("evUsrBrwLang")

                '' Purpose: Making the fields to autopost back in view mode. Remove these lines when the landing page
                '' is given the default value
                DirectCast(TXTAcctID, TextBox).AutoPostBack = True

                ' View mode gets its own open action after the dataset has been taken from
                ' session.
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnParent_ServerClick and btnHdnErrMsg_ServerClick store BtnTriggered before
                ' going up, and the next non-postback load (for example after F5) reads it.
                ' Removing the key before acting makes the action run only once.
                If Not Session("BtnTriggered") Is Nothing Then

                    '' When the user pressed F5 key the page is called in client side function,
                    '' so using Session["BtnTriggered"] we could find which button is triggered
                    '' so we could call the corresponding action and before this remove the session value
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' Session keys for this page are prefixed with the page index from the
                        ' hidden query-string value. If no parent toolbar action is stored, the
                        ' load ends here and also skips writing the collection and dataset back.
                        Dim strParBar As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        If strParBar = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", strParBar, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The page-scoped dataset is copied to the plain Dsflds key. After the
                        ' toolbar action, dsFlds is read back from that key and the key is
                        ' removed, so the second FnRetriveFromDs reads the dataset as the action
                        ' left it.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "Dsflds")

                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")

                        Session.Remove("Dsflds")

                        ''Assigning the session values to the textboxes in page
                        FnRetriveFromDs()
                    End If
                End If
                ' Outside view mode, child pages rebuild the dataset and read the parent's session
                ' values, while top-level pages show Close instead.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then

                    '' Action if the page is Childpage
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else '' Action if the page is Not Childpage
                        BtnClose.Visible = True

                        '' Comments: UL_EARN_LN_PMNT_ADD not cancelled from the toolbar
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ' A top-level page whose toolbar value is "Z" or empty goes through
                            ' the cancel action on load.
                            ProcCancelAction()
                        End If


                    End If

                    '' To Initiate the functions which need to    be called speciallay on 
                    '' Performng Cancel,Done,&Save Functions
                    Dim ObjPageInitFuncs
                    ' Any value other than "-1" is treated as a message to show, keyed on the
                    ' first letter of the operation tag. IsFromPostBack makes the user's reply go
                    ' up afterwards.
                    ObjPageInitFuncs = FnPageInitFuncs()
                    If ObjPageInitFuncs <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' The current toolbar value is put in front of the hidden field's contents
                    ' with a "#" separator, so "A" and an existing "X" give "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                    ' The task group present at first load is kept as the default for later
                    ' requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")

                End If

            Else '' Action when page is Postback

                ' On postback, caption and schema come from ViewState instead of being rebuilt.
                ' The entity collection and dataset are read again after the business options and
                ' denomination XML are loaded.
                FnLoadBsnsOptns()

                '' Filling Duties and Taxes option.
                FnFormDenomXML(TTBIntAcctTxn, Nothing)

                '' Getting the Xml Caption and the Xml Sechma value from ViewState to  ScreenMangr_OmniBB 
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")

                ''Setting the Xml Caoption and the Xml Sechma value to ScreenMangr_OmniBB 
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                '' To get the Session variable to Present currentEntity Collection 
                GetEntColFrmStorage()

                GetDsfldsFrmSession()

            End If
            ' Paired with GetEntColFrmStorage and GetDsfldsFrmSession, these writes let the next
            ' request restore what this one left.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set in Page_Load when the load is cut short. A new page instance is made for
    ''' each request, so it starts as False every time.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Skipping the base call means no control event handler runs for this postback.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

#End Region

#Region " This private method Page_PreRender for checking client script and doing refresh is Called"

    ''' <summary>
    ''' On a first load the page's parent-toolbar and CALLED keys are removed after Page_Load has
    ''' read them, so they are used only once. The script that marks the end of processing is
    ''' registered on every response.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

        Try
            Dim StartUPScript As String
            '' Clearing the Session variable PrntTlBarAXN if the page is AddMode
            Dim strPgIndx As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not IsPostBack Then

                If Not Session(strPgIndx + "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strPgIndx + "PrntTlBarAXN")
                End If

                If Not Session(strPgIndx + "CALLED") Is Nothing Then
                    Session.Remove(strPgIndx + "CALLED")
                End If

            End If

            '' Registering Start Up script for Calling Executetask

            If Not IsStartupScriptRegistered("ExecuteTask") Then
                ' The check on IsStartupScriptRegistered keeps the ExecuteTask key from being
                ' registered twice in one request.
                FnExecuteTask(True)
            End If

            ''After Postback, if the ViewState for OmTask Exist then it can be registered with this function
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ' Postbacks re-register the OM task group that was kept in ViewState, because
                ' startup scripts are not carried from one response to the next.
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            StartUPScript = "<script language=JavaScript>"
            ' The closing tag is built in two parts; the joined string is an ordinary closing
            ' script tag.
            StartUPScript = StartUPScript & "fnOnProcessEnd();<"
            StartUPScript = StartUPScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StartUPScript)

            ''Invoking GETIT ACTION
            If Not txtGetIt.Value = "" And txtGetIt.Value = HDNQryVUAcronym.Value Then
                Session("ACRONYM") = Nothing
                FnGetIt()
            End If

        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "This private method btnToolHidden_ServerClick is Called to Invoke the action depends on the action (DONE,SAVE,CANCEL,UP,ADD,REFRESH,EXIT,COPY)"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick

        Try
            ' The trimmed toolbar code is passed with False; Page_Load and
            ' btnHdnErrMsg_ServerClick pass True when they replay a stored action.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
            FnCallAppropriation()

        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "This private method btnHidden_ServerClick is Called when Events which requires Thin-clent trip."

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try

            Dim strSplValue As String

            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' A return other than "-1" counts as a business rule exception. "True#btnHidden" lets
            ' btnHdnErrMsg_ServerClick return focus to this control and skip restoring the
            ' previous toolbar action.
            Dim ObjRtnFunc As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            ''When the Business Rule Exceptions
            If Not ObjRtnFunc = "-1" Then
                Me.ViewState("IsFromEvent") = "True#" + "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If

            ' A non-empty evOMSplValue is sent to the client as a startup script exactly as
            ' stored.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                strSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strSplValue)
            End If

        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "This  btnGHUHidden_ServerClick While get hostory undo the any tool bar action"


    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try

            ''Checking Previous Tool Bar Action was to be recovered.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                ''Performn GetHistory Undo Action. 
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
                FnCallAppropriation()
            End If

        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' A pending acronym is moved into txtGetIt and cleared, then a client script clicks
            ' btnGetIt so the lookup runs on a new postback. With no acronym the page goes up, and
            ' BtnTriggered lets a refreshed load repeat the Up step.
            If Session("ACRONYM") <> Nothing Then

                Me.txtGetIt.Value = Session("ACRONYM")
                ''clear the values after the getit action
                Session("ACRONYM") = Nothing
                Dim strGetItScript As String
                strGetItScript = "<script language=javascript>document.getElementById('btnGetIt').click();</script>"
                RegisterStartupScript("getAcronym", strGetItScript)
            Else
                ProcBtnUp()
                Session("BtnTriggered") = "BtnParent"
            End If

        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick

        Try
            ProcBtnClose()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick

        Try
            FnGetIt()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#Region " Show the error message Related Functionalities starts Here "

    ''' <summary>
    ''' Replies are checked in order: override of business rule exceptions, the menu-failure flag,
    ''' the event flag, then restoring the previous toolbar action. Each of the first two ends the
    ''' method.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try

            Dim blnCancel As Boolean = False
            Dim strErrMsgCmd As String
            Dim strPgIndx As String
            Dim IsFrmEventarr() As String

            strErrMsgCmd = HdnErrMsgvalue.Value
            ' "Y" to a business rule message allows the override and repeats the saved toolbar
            ' action with the operation tag set back to PreTBAction.
            If strErrMsgCmd = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If
            If Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                strPgIndx = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strPgIndx + "EntColl") = Nothing
                Session(strPgIndx + "Dsflds") = Nothing
                Exit Sub
            ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                ' "True#TXTAcctID" splits into "True" and "TXTAcctID": the flag becomes "True",
                ' focus goes to that control, and the flag is reset to "False" below.
                IsFrmEventarr = Me.ViewState("IsFromEvent").Split("#")
                If IsFrmEventarr.Length = 0 Then
                    Me.ViewState("IsFromEvent") = "False"
                ElseIf IsFrmEventarr.Length = 1 Then
                    Me.ViewState("IsFromEvent") = IsFrmEventarr(0)
                ElseIf IsFrmEventarr.Length = 2 Then
                    Me.ViewState("IsFromEvent") = IsFrmEventarr(0)
                    SetFocus(IsFrmEventarr(1))
                End If

            End If

            ' Only replies not caused by a control event restore the toolbar. For Cancel ("C")
            ' with a process message, "N" cancels; any other answer on a page with child pages
            ' saves the tag and switches to modify ("M").
            If Me.ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strErrMsgCmd = "N" Then
                            blnCancel = True
                        Else
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                End If
                FnRetriveFromDs()
                If blnCancel Then
                    Me.ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then

                    Me.ViewState("PreTBAction") = "Z"

                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    FnToolbarActions(Me.ViewState("PreTBAction"), True)
                End If
                ' The operation tag and ToolTxt both take PreTBAction, so server and client agree
                ' on the action the user returns to.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ToolTxt.Value = Me.ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                Me.ViewState("IsFromEvent") = "False"
            End If
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' After the response is sent, page-level fields are set back to Nothing or False.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload

        Try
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
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' AutoPostBack on this text box is turned on at first load. The same business-rule check as
    ''' btnHidden runs first. Then the appropriation script is registered, the account id is passed
    ''' to TTBIntAcctTxn, and pending details are shown when ShowPending is "Y".
    ''' </summary>
    Private Sub TXTAcctID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Try
            Dim ObjRtnFunc
            Dim strSplValue As String
            Dim strScript As String

            ''Auto Cascade of the appropriation
            Dim strApprp As String

            DirectCast(TXTAcctID, WebControl).Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            ObjRtnFunc = FnUIEventRtnFuncs("TXTAcctID", "TextChanged")

            '''Checks the Business Rule Exceptions
            If Not ObjRtnFunc = "-1" Then
                Me.ViewState("IsFromEvent") = "True#" + "TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If

            If Not FnRtnColValue("evOMSplValue") = "" Then
                strSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTAcctID", strSplValue)
            End If

            ' The script defines OnLoad and calls it at once, so the appropriation for
            ' TTBIntAcctTxn runs as soon as the response loads.
            strApprp = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", strApprp)

            'Interest account frame work screen
            TTBIntAcctTxn.GetAcctID = DirectCast(TXTAcctID, TextBox).Text.ToString
            If TTBIntAcctTxn.ShowPending = "Y" Then
                strScript = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", strScript)
            End If
            ' Focus goes back to the account field so the user can keep typing after the postback.
            SetFocus("TXTAcctID")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
