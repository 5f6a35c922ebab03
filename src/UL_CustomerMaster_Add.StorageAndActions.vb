' Code-behind actions for the customer master add page: toolbar handlers, menu navigation and
' per-screen storage of the page's working data. Most handlers call an Fn* data routine, treat a
' return of "-1" as success, and then refresh the form from the dataset, record the action in
' HdnDynTlBrChange and set the ViewState flags ClrKeyFlds, ClrNonKeyFlds and DoLdCMenu. Any other
' return shows the message page for the current ToolTxt action. ProcClearAction later reads the
' two clear flags. The entity collection and dsFlds are kept in Session under keys prefixed by the
' screen id, which is field 2 of HdnPageQryStrVal.
Imports System.Web
Imports System.Web.Services

Imports System.Web.HttpApplication
Imports System.Web.SessionState
Imports System.Web.UI.Page
Imports System.Web.HttpServerUtility
Imports System.Web.HttpSessionState
Imports VB = Microsoft.VisualBasic
Imports OMLite


Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page


#Region "Procedure for Actions"


    ''' <summary>
    ''' Looks up the parent menu entry for this screen and registers a startup script that calls
    ''' FnLinkUp with its link. The first lookup argument joins the screen id, the session user id
    ''' and the current time of day. Only the first row of the first table is used, so a table with
    ''' no rows raises an error that the Catch rethrows.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim strScript, strChildMenuLink, strMnuType, strLinkUp, strHdnPageQryStrVal As String
        Dim dsMenuDtL As DataSet
        Dim drMenu As DataRow
        Try
            dsMenuDtL = New DataSet
            dsMenuDtL = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMenuDtL.Tables.Count > 0 Then
                drMenu = dsMenuDtL.Tables(0).Rows(0)
                ' The hidden value is saved here and restored after the link is built. It is
                ' briefly overwritten so that FnRetPageHdnVal reads the fetched row's fields
                ' instead of the current screen's fields.
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                ' The four fields are joined with "|" in the order MId, ScrId, MenuPath,
                ' AccessRights. This order is what the position numbers 1 to 4 used below rely on.
                HdnPageQryStrVal.Value = FnChkDBNull(drMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMenu("AccessRights").Trim, "String")

                strChildMenuLink = FnChkDBNull(drMenu("link").Trim, "String")
                strMnuType = FnChkDBNull(drMenu("MnuType").Trim, "String")
                ' A menu type of "M" takes the stored link as it is. Any other type gets a query
                ' string from the fetched row. For example, with fields 10|S2|Home|RW the link
                ' becomes link?ACR=RW&MID=10&SCR=S2&MPT=Home.
                If strMnuType = "M" Then
                    strLinkUp = strChildMenuLink
                Else
                    strLinkUp = strChildMenuLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                ' Restores the current screen's value so that later reads of HdnPageQryStrVal see
                ' this page again and not the parent menu.
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drMenu = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUp & "')</SCRIPT>"
                ' The "UpMenu" key lets this script be registered alongside the "CloseMenu"
                ' script, which uses a different key.
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as ProcBtnUp but fetches the top menu entry through FnGetTopMenuDetl. The
    ''' script is registered under "CloseMenu" and still calls FnLinkUp. The same first-row rule and
    ''' the same save-and-restore of the hidden value apply.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim strScript, strChildMenuLink, strMnuType, strLinkUp, strHdnPageQryStrVal As String
        Dim dsMenuDtL As DataSet
        Dim drMenu As DataRow
        Try
            dsMenuDtL = New DataSet
            dsMenuDtL = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMenuDtL.Tables.Count > 0 Then
                drMenu = dsMenuDtL.Tables(0).Rows(0)
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMenu("AccessRights").Trim, "String")

                strChildMenuLink = FnChkDBNull(drMenu("link").Trim, "String")
                strMnuType = FnChkDBNull(drMenu("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUp = strChildMenuLink
                Else
                    strLinkUp = strChildMenuLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drMenu = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUp & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for Open of Pages "
    ''' <summary>
    ''' Saves ColnEntVar in Session under the screen id followed by "EntColl". For hidden value
    ''' A|B|C|D the key is "BEntColl". Both branches leave the same object stored under that key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Dim strSesvarName As String
        Try
            strSesvarName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strSesvarName + "EntColl") Is Nothing Then
                Session.Add(strSesvarName + "EntColl", ColnEntVar)
            Else
                Session(strSesvarName + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar from the screen's Session entry. When no entry exists yet,
    ''' procInitEntVar builds a fresh collection instead.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Dim strSesvarName As String
        Try
            strSesvarName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strSesvarName + "EntColl") Is Nothing Then
                procInitEntVar()
            Else
                ColnEntVar = Session(strSesvarName + "EntColl")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores dsFlds under the screen id followed by "Dsflds", the key that GetDsfldsFrmSession
    ''' reads back.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Dim strSesvarName As String
        Try
            strSesvarName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strSesvarName + "Dsflds") Is Nothing Then
                Session.Add(strSesvarName + "Dsflds", dsFlds)
            Else
                Session(strSesvarName + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Dim strSesvarName As String
        Try
            strSesvarName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' When nothing is stored, dsFlds keeps whatever value it already holds.
            If Session(strSesvarName + "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strSesvarName + "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes header values from Session on each request. The browser language in evUsrBrwLang
    ''' wins, and the branch default language is used only when that is absent. The SCRTYP query
    ''' value goes into StrScrType.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the menu id, screen id and menu path (fields 1 to 3 of the hidden value) into the
    ''' page's hidden fields and header. The bank, company, product and user labels come from
    ''' Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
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
    ''' <summary>
    ''' Saves the record as a draft through FnSaveValues. On success both clear flags are set to
    ''' True, so ProcClearAction empties key and non-key fields, and the message page is shown with
    ''' action "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Prepends the current action and "#" to the running HdnDynTlBrChange value. For
                ' example, "E" with an existing value "X" gives "E#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'So we clear flds also
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history values. On success the record stays on screen because both clear flags are set
    ''' to False. Buttons are enabled, focus goes to txtGetIt, and the child menu for the current
    ''' action is loaded.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnGetHistoryValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a saved draft and leaves it on screen with both clear flags False. Unlike the history
    ''' load, this path calls FnShowNonKeyFlds(True, True) and does not set focus or load the child
    ''' menu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnGetDraftValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads an unauthorised record for review. On success the key and sub-key controls are
    ''' disabled while the button controls stay enabled, and the child menu is loaded.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim strRetVal As Object
        Try
            strRetVal = FnGetUnauthorised()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Approval goes through the same FnSaveValues path as drafts. On success the form is set to
    ''' clear and the message page shows action "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'So we clear flds also
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Rejection also saves through FnSaveValues, then clears the form and shows the message page
    ''' with action "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'So we clear flds also
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Confirmation saves through FnSaveValues. Unlike approval and rejection, it sets DoLdCMenu to
    ''' "Y" before refreshing from the dataset.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ViewState("DoLdCMenu") = "Y"
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'So we clear flds also
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs FnExecuteValues. On success it does not refresh from the dataset, change the clear
    ''' flags or touch HdnDynTlBrChange. It only sets HdnErrMsgTxt and shows the message page with
    ''' action "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnExecuteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1" 'So we clear flds also
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' After a successful FnPrintValues call, the report is generated from the URL column of the
    ''' first TBLCONTROLDEF row in dsFlds. That table needs at least one row, otherwise the error is
    ''' rethrown.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim drDsflds As DataRow
        Dim strRetVal As Object
        Try
            strRetVal = FnPrintValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                drDsflds = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drDsflds("URL"))
                drDsflds = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Deletes through FnDeleteValues. On success it does not change the clear flags, so
    ''' ProcClearAction keeps whatever they were last set to.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnDeleteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1" 'So we clear flds also
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form to an empty state. Parent form controls are cleared only when this is not a
    ''' child page. The status bar texts and their matching ev* column values are blanked together,
    ''' so the two stay in step.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Drops the parent toolbar action stored for this screen under the screen id followed
            ' by "PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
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
    ''' <summary>
    ''' Clears fields according to the flags set by the action handlers. Key fields are cleared when
    ''' ClrKeyFlds is True and non-key fields when ClrNonKeyFlds is True. The dataset is always
    ''' cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus is moved only if no "focus" startup script is registered yet, so a focus
                ' target chosen earlier in the request is kept.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()

            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves the record for editing and leaves it on screen with both clear flags False.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' A modified record (evRecModifiedStatus "Y") or an account status of "O" inserts
                ' "D|Y:" after the action. For example, action "E" with existing value "X" gives
                ' "E#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Or FnRtnColValue("evRecAcctStatus") = "O" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D" & "|" & "Y" & ":" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' When HDNDisableAll is "Y", the main and sub controls are disabled after the
                ' buttons have been enabled, so only the buttons stay usable.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Prepares an add. Controls are cleared before FnRetriveFromDs so that only the retrieved
    ''' values remain. ClrNonKeyFlds is True and ClrKeyFlds is False, so a later clear keeps the key
    ''' fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If IsChildPage = False Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)

            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the main page. A failed FnRetValues call blocks child menu loading with DoLdCMenu set
    ''' to "N". On success, the entity collection and dsFlds are stored in Session before the view
    ''' setup runs, so GetEntColFrmStorage and GetDsfldsFrmSession can restore them on later
    ''' requests.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Dim strMainScrId, strMainMenuPath, strMainMenuAccRights, strMainMenuId As String
        Dim strRetVal As Object
        Try
            strMainMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strMainScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMainMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strMainMenuAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is set to "V" first because both the toolbar script and the HdnDynTlBrChange
            ' prefix below read it.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Shows the record read-only: main and sub controls are disabled while the button
            ' controls stay enabled.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Picks the screen type from ViewState("ScrType"). When none is stored, it falls back to "Y"
    ''' if the page has a child page and "N" otherwise. The value is written to HdnScrType and
    ''' passed to objTB.Build and objTB.fnChangeTBBtn in a startup script.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Dim strJs As String
        Dim strScrType As String
        Try
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then 'Just Incase if it is not set
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            strJs = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strJs)
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
