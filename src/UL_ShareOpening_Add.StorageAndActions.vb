' Handles the toolbar actions, storage and client scripts for this page. Each Proc*Action method
' calls a data function that returns "-1" on success. On success it reloads controls with
' FnRetriveFromDs, puts the toolbar code in front of HdnDynTlBrChange, and sets the ViewState
' flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction reads later. State that lasts across
' requests is kept in Session, under keys that start with the screen id (segment 2 of the
' pipe-delimited HdnPageQryStrVal), and also in ViewState and hidden fields. Client behaviour
' comes from startup scripts registered under fixed keys, and a key already registered in a
' request is not added again.
Imports System.Xml
Imports System.Xml.XPath
Imports TTClientWeb.TTDateWeb
Imports System.Web.Services
Partial Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

#Region " Page Variable Declaration "

#End Region

#Region " Page Controls Declaration "

#End Region

#Region "Process Control Button Click Methods"

    ''' <summary>
    ''' Builds the target link of the top menu entry and emits a script that calls FnLinkUp with it.
    ''' To do this it briefly swaps HdnPageQryStrVal for the menu row's values, so that
    ''' FnRetPageHdnVal can read them by position.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsMenuDetl As New DataSet
            Dim strFnCall As String
            Dim strLink As String
            Dim strHdnValue As String
            Dim strLnkPth As String

            ' The first argument joins the screen id, the user id and the current time of day, so
            ' its text differs on each call.
            dsMenuDetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMenuDetl.Tables.Count > 0 Then
                Dim dRow As DataRow
                ' The first row of the first table is taken as the menu entry.
                dRow = dsMenuDetl.Tables(0).Rows(0)
                strHdnValue = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(dRow("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("MenuPath").Trim(), "String") + "|"

                HdnPageQryStrVal.Value += FnChkDBNull(dRow("AccessRights").Trim(), "String")

                strLink = FnChkDBNull(dRow("link").Trim(), "String")
                Dim strMnuType As String = FnChkDBNull(dRow("MnuType").Trim(), "String")

                ' A menu of type "M" uses the link as it is. Other types get a query string: for
                ' example, link "x.aspx" with row values "M1|S1|P|RW" gives
                ' "x.aspx?ACR=RW&MID=M1&SCR=S1&MPT=P".
                If strMnuType = "M" Then
                    strLnkPth = strLink
                Else
                    strLnkPth = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                ' Puts the original value back, so the rest of the request still sees this
                ' screen's menu, screen, path and rights.
                HdnPageQryStrVal.Value = strHdnValue
                dRow = Nothing

                strFnCall = "<SCRIPT language='javascript'>FnLinkUp('" & strLnkPth & "')</SCRIPT>"
                ' Uses the key CloseMenu, so within one request only the first registration under
                ' that key is emitted.
                RegisterStartupScript("CloseMenu", strFnCall)

            End If

        Catch

            ' Rethrows the exception with its stack unchanged. Every Try block in this class only
            ' rethrows like this.
            Throw

        End Try
    End Sub

#End Region

#Region "Entity variable storage"

    ''' <summary>
    ''' Saves ColnEntVar in Session under the screen id plus "EntColl", so each screen keeps its own
    ''' collection. Both branches end with the key holding the current collection.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strEntCol As String
            strEntCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strEntCol & "EntColl") Is Nothing Then
                Session.Add(strEntCol & "EntColl", ColnEntVar)
            Else
                Session(strEntCol & "EntColl") = ColnEntVar
            End If

        Catch

            Throw

        End Try
    End Sub


    ''' <summary>
    ''' Restores the collection that AsgnEntColintoStorage saved. HdnPageQryStrVal must still hold
    ''' the same screen id, or the key will not match.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strEntCol As String
            strEntCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strEntCol & "EntColl") Is Nothing) Then
                ColnEntVar = Session(strEntCol & "EntColl")
            Else
                ' If nothing is stored for this screen, a fresh set of entity variables is built
                ' instead.
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "DataSet storage"
    ''' <summary>
    ''' Stores the field dataset dsFlds per screen, under the screen id plus "Dsflds", in the same
    ''' way as the entity collection.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strDsfldsCol As String
            strDsfldsCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strDsfldsCol & "Dsflds") Is Nothing Then
                Session.Add(strDsfldsCol & "Dsflds", dsFlds)
            Else
                Session(strDsfldsCol & "Dsflds") = dsFlds
            End If
        Catch

            Throw

        End Try
    End Sub


    ''' <summary>
    ''' Unlike GetEntColFrmStorage, nothing is initialised when the key is missing, so dsFlds keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strDsfldsCol As String
            strDsfldsCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strDsfldsCol & "Dsflds") Is Nothing) Then
                dsFlds = Session(strDsfldsCol & "Dsflds")
            End If
        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Refresh Screen related Settings"

    Private Sub ProcRefreshSessions()
        Try

            ' Uses the user's browser language when the session has one, and otherwise the branch
            ' default language.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")

            End If

            ' The status bar shows the business date from the session next to the server's current
            ' date.
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date

            ' Runs on every refresh: it resets the record-modified status and reads the screen
            ' type from the SCRTYP query string.
            FnRecModifyStatus(False)


            StrScrType = Request.QueryString("SCRTYP")

        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Build Entity Variables"

    Private Sub ProcAsgnEntValues()

        Try

            ' Copies segments 1 and 2 of the hidden value (menu id and screen id) into their own
            ' hidden fields, and segment 3 (menu path) into the header.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")

            LBLCmpName.Text = Session("evCmpName")

            tdPrdDesc.InnerText = Session("evPrdDesc")

            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            Throw

        End Try
    End Sub
#End Region

#Region "Process toolbar related actions"

    ''' <summary>
    ''' Saves the values as a draft. The data functions report success only with "-1", and any other
    ''' result is shown through FnShowMsgPage with the current toolbar code.
    ''' </summary>
    Private Sub ProcDraftAction()

        Try
            Dim intStatus As Object
            intStatus = FnSaveValues()

            If intStatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' Puts the toolbar code in front of the earlier history: with ToolTxt "X" and an
                ' existing value "Y", the field becomes "X#Y". Every action below uses the same
                ' pattern.
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ' Setting both flags to True tells the next ProcClearAction to clear both key and
                ' non-key fields.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' Marks success in HdnErrMsgTxt before the message page for code "F" is shown.
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("F", True)
            End If
        Catch

            Throw

        End Try

    End Sub

#Region "Process History Action"
    ''' <summary>
    ''' Loads history values and keeps all fields (both clear flags False). Non-key fields are shown
    ''' with FnShowNonKeyFlds(False, True), buttons are enabled, and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim retVal As Object
            retVal = FnGetHistoryValues()


            If retVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(False, True)

                FnEnableBtnCtls(True)

                Me.SetFocus("txtGetIt")

            End If

        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process Get Draft Action"
    ''' <summary>
    ''' Works like the history action, but non-key fields are shown with FnShowNonKeyFlds(True,
    ''' True) and focus is not moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim retVal As Object
            retVal = FnGetDraftValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)

                FnEnableBtnCtls(True)

            End If
        Catch

            Throw

        End Try
    End Sub


#End Region

#Region "Process Get Unauthorised"
    ''' <summary>
    ''' After loading an unauthorised record, key and sub-key controls are disabled, so only the
    ''' loaded record's values are shown and acted on.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim retValue As Object
            retValue = FnGetUnauthorised()
            If retValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(False, False)

                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)

                FnEnableBtnCtls(True)

                Me.SetFocus("txtGetIt")
            End If


        Catch

            Throw

        End Try

    End Sub
#End Region

#Region "Process approval action"
    ''' <summary>
    ''' Runs the same save path as the draft action. Only the success message code differs ("AP").
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim intStatus As Object
            intStatus = FnSaveValues()
            If intStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)

            End If
        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process reject action"

    ''' <summary>
    ''' Runs the same save path as the draft action, with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim intStatus As Object
            intStatus = FnSaveValues()

            If intStatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process Confirm Action"

    ''' <summary>
    ''' Runs the same save path as the draft action, with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim intStatus As Object
            intStatus = FnSaveValues()
            If intStatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process Execute Action"

    ''' <summary>
    ''' Unlike the save actions, a successful execute does not reload controls, change the toolbar
    ''' history or set the clear flags. It only shows message "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim intStatus As Object
            intStatus = FnExecuteValues()

            If intStatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process Print Action"
    ''' <summary>
    ''' On success, the report URL is read from the first TBLCONTROLDEF row of dsFlds, which
    ''' FnPrintValues is expected to have filled, and then the report is generated.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim intStatus As Object
            intStatus = FnPrintValues()
            If intStatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else

                'Fetching the Report URL from the DS
                Dim dRow As DataRow
                dRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                ProcGenerateRpt(dRow("URL"))

                dRow = Nothing

                FnFocusToFirstCtl()

            End If

        Catch

            Throw

        End Try
    End Sub

#End Region

#Region "Process Delete Action"

    ''' <summary>
    ''' A successful delete reloads controls and shows "D" but does not set the clear flags, so the
    ''' next clear uses whatever flags the previous action left.
    ''' </summary>
    Private Sub ProcDeleteAction()

        Try
            Dim intstatus As Object

            intstatus = FnDeleteValues()

            If intstatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process cancel Action"

    ''' <summary>
    ''' Resets the form without calling the data layer. Parent-frame controls are cleared only when
    ''' this page is not a child page.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""

            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            ' Blanks the entity columns that match the status bar fields just emptied, so both
            ' stay in step.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)


            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)


            Xml2.Visible = False

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True

            ViewState("FocusToCtrl") = Nothing
            ' Drops this screen's stored parent toolbar action, whose Session key is the screen id
            ' plus "PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing

            ViewState("OMTaskGroup") = Nothing

            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True)
        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process Clear action"

    ''' <summary>
    ''' Clears fields according to the flags the last action left in ViewState. Key fields are
    ''' handled first, then non-key fields. Each part sets focus only if no "focus" script is
    ''' registered yet in this request, so an earlier SetFocus takes priority.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()

                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If

                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstCtl()
                End If

            End If

            ' The dataset is cleared every time, whatever the flags say.
            FnClearDataset()
        Catch

            Throw

        End Try
    End Sub

#End Region

#Region "Process Edit Action"
    ''' <summary>
    ''' Loads a record for editing and keeps all fields on the screen (both clear flags False).
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim intstatus As Object

            intstatus = FnRetValues()

            If intstatus <> "-1" Then

                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                ' When the record is flagged as modified, "D|Y:" is added after the separator:
                ' ToolTxt "X" with an existing "Z" gives "X#D|Y:Z".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)

                FnEnableBtnCtls(True)

                ' When HDNDisableAll is "Y", the fields are still shown but all controls are then
                ' disabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)

                End If
            End If

        Catch

            Throw

        End Try
    End Sub
#End Region

#Region "Process Add Action"
    ''' <summary>
    ''' Non-key controls (and parent ones, when this is not a child page) are cleared before
    ''' reloading. Key fields are kept, and only non-key fields are marked for the next clear.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim intstatus As Object

            intstatus = FnRetValues()

            If intstatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True


                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If

        Catch

            Throw

        End Try
    End Sub
#End Region

#End Region

#Region "Process Main Page Open Action"

    ''' <summary>
    ''' Opens the main page. If retrieval fails, the message is shown and DoLdCMenu is set to "N".
    ''' </summary>
    Private Sub ProcMainPgOpenAction()

        Try
            Dim strMenuId As String
            Dim strScrID As String
            Dim strMnuPath As String
            Dim strTBActions As String
            Dim retVal As Object

            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strTBActions = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            retVal = FnRetValues()
            If retVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
            Else
                ' The entity collection and dataset are stored in Session only after a successful
                ' retrieval, so later requests restore these values. The page then switches to
                ' view mode.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"

                ProcViewPgOpenAction()
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process View Page OPEN Action"
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is set to "V" before FnChangeToPreTBAction and before the history update, so
            ' HdnDynTlBrChange starts with "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, False)

            ' In view mode, fields are shown but every control and sub-control is disabled, and
            ' only the buttons stay enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)

            FnEnableBtnCtls(True)

            Me.SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Change to pre toolbar action"
    ''' <summary>
    ''' Chooses the screen type from ViewState when it is set. Otherwise it is "Y" when the page has
    ''' a child page and "N" when it does not. It then emits script that builds the client toolbar
    ''' with that type.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strfnStr As String
            Dim ScrType As String

            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If

            Me.HdnScrType.Value = Trim(ScrType)
            strfnStr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"

            RegisterStartupScript("ChangeToPreTBAction", strfnStr)

        Catch
            Throw
        End Try

    End Sub
#End Region

#Region "Set focus to control"
    ''' <summary>
    ''' Emits script that focuses the element only when it is not disabled. The fixed key "focus"
    ''' means the first SetFocus in a request wins, and ProcClearAction checks for that key.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocusScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process Register Start OMTask"

    ''' <summary>
    ''' Wraps strTaskGroup as the script body without changes. Calls from PB use the key
    ''' DefaultOMTask instead of OMTask, so both scripts can be emitted in the same request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Try

            Dim strOMTaskScript As String
            strOMTaskScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMTaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTaskScript)
            End If

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Blanks the per-control settings of every TBLOMTASK row in place. The rows themselves are
    ''' kept.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim DRow As DataRow
            Dim intCount As Integer

            For intCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                DRow = dsFlds.Tables("TBLOMTASK").Rows(intCount)
                DRow("CTLID") = ""
                DRow("ENABLE") = ""
                DRow("VISIBLE") = ""
                DRow("READONLY") = ""
                DRow("ROWHIDE") = ""
                DRow("CLEARCTL") = ""
                DRow("FOCUSTOCTRL") = ""
                DRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The menu id from segment 1 of the hidden value is the prefix removed from each row's
        ' Name.
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim i As Integer
            Dim xmlNodes As XmlNodeList
            Dim objXMLNode As XmlNode
            Dim strTemp As String
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at length+2 skips the prefix and one separator
                ' character. For example, prefix "M1" and Name "M1_lblAmt" give "lblAmt".
                strTemp = "DETAIL/Table[PageCtlName='" & Mid(DView(i).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                objXMLNode = xmlDoc.SelectSingleNode(strTemp)
                If Not (IsNothing(objXMLNode)) Then
                    xmlNodes = objXMLNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption next to the matching PageCtlName gets the
                    ' row's Value. Names with no matching node are skipped.
                    If xmlNodes.Count > 0 Then
                        xmlNodes.Item(0).InnerText = DView(i).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
