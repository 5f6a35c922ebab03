Imports System.Xml
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI
Imports HDS.WEBX.OM
Imports System.Web.UI.HtmlControls
Imports TTDateWeb
Imports DataAccess_Web
Imports TTDataAccess
Imports System.Web.UI.WebControls

Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page


#Region " Procedure which closes Main menu(Mastr Menu) when click on Add,Clear,help(cntrl+h) Button "
    Private Sub ProcBtnClose()
        Dim dsTopMenu As DataSet
        Dim lnkurl As String
        Dim streToBeExecute As String
        Dim MnuTyp As String
        Dim Getlnkurl As String
        Dim strHdnPageQryStrVal As String
        Try
            dsTopMenu = New DataSet
            'fetching the top menu page details i.e list of search menus/CONTROL PANEL which is open when a Search menu is clicked
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), CStr(Session("evUsrId")), CStr(Session("evJobRole")))
            If dsTopMenu.Tables.Count > 0 Then
                'copied from Db object procedure
                Dim drTopMenu As DataRow
                ' Only the first row is used. Once a table is returned it must hold at least one
                ' row.
                drTopMenu = dsTopMenu.Tables(0).Rows(0)

                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                'build querstring value
                'Moduleid - menuid
                'Screenid - current screen id
                'menupath - menupath of the screen
                'access rights-
                'Example of Hdnpageqrystrval.value    View_Corporates.aspx|MnU_CRPCUSVIEW|SCR_CRPCUSVIEW|Corporation_Account_B071|ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK
                HdnPageQryStrVal.Value = FnChkDBNull(drTopMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu("AccessRights").Trim, "String")
                lnkurl = FnChkDBNull(drTopMenu("link").Trim, "String")
                MnuTyp = FnChkDBNull(drTopMenu("MnuType").Trim, "String")
                ' A link of type "M" is used as stored. Every other type gets the access, menu,
                ' screen and menu path values as a query string.
                If MnuTyp = "M" Then
                    Getlnkurl = lnkurl
                Else
                    Getlnkurl = lnkurl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                ' Restores this page's own value after the top menu row was borrowed to build the
                ' link. Every session key and header field on this page reads position 2 of this
                ' value, so skipping the restore would move this page onto the top menu's screen
                ' id.
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drTopMenu = Nothing
                'fnlinkup takes care of closing tool tab in ctrl panel(master menu) i.e the child window is closed
                streToBeExecute = "<SCRIPT language='javascript'>FnLinkUp('" & System.Web.HttpUtility.JavaScriptStringEncode(Getlnkurl) & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", streToBeExecute)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to assign entity variable class to storage "

    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Assign Entity variable class to Session variable</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''--------------
    Private Sub AsgnEntColintoStorage()
        Dim StrPgSession As String
        Try
            'Get Scr Id from Querstring
            StrPgSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            'If present then reassign
            If Session(StrPgSession & "EntColl") Is Nothing Then
                Session.Add(StrPgSession & "EntColl", ColnEntVar)
            Else
                Session(StrPgSession & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to get Entity Collection(ColnEntVar) variable from storage "
    ''--------------------------------------------------------------------
    '''<Summary> Procedure to Get Entity Variable Class assigned in session and assign to Entity variable declared in Web Page Class </Summary>
    '''<param> </param>
    '''<remarks></remarks>
    ''--------------
    Private Sub GetEntColFrmStorage()
        Dim StrPgSession As String
        Try
            'get the page session relavant to this page
            StrPgSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            'Check Session value present then assign to variable
            If Not Session(StrPgSession & "EntColl") Is Nothing Then
                ColnEntVar = Session(StrPgSession & "EntColl")
            Else
                ' With nothing stored, as on a first request or after the session has ended, a
                ' fresh collection is built instead of leaving ColnEntVar empty.
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to assign dsFlds dataset to Storage "
    ''--------------------------------------------------------------------
    '''<Summary>  Procedure to assign Dataset to storage</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''--------------
    Private Sub AsgnDsfldsintoSession()
        Dim StrPgSession As String
        Try
            StrPgSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgSession & "Dsflds") Is Nothing Then
                Session.Add(StrPgSession & "Dsflds", dsFlds)
            Else
                Session(StrPgSession & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Get dsFlds dataset from Storage "
    ''--------------------------------------------------------------------
    '''<Summary>  Procedure to Get Dataset to storage</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''--------------
    Private Sub GetDsfldsFrmSession()
        Dim StrPgSession As String
        Try
            StrPgSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Unlike the entity collection there is no fallback here. dsFlds keeps its current
            ' value, which may be Nothing, when the session holds none.
            If Not Session(StrPgSession & "Dsflds") Is Nothing Then
                dsFlds = Session(StrPgSession & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Refresh all sessions used in Screens "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Refresh all sessions used in Screens</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''-------------------
    Private Sub ProcRefreshSessions()
        Try
            ' The user's browser language wins, and the branch default language is used only when
            ' it is absent.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            ' This panel shows the server date, which may differ from the business date above.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

            ' The screen type is read from the query string again on every request.
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to assign command bar values and user name "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Assign Entity Values for a Screen</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''--------------------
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
#End Region

#Region " Procedure to process Save action ie update values in Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process DraftAction to update values in Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcDraftAction()
        Dim retval As Object
        Try
            retval = FnSaveValues()
            ' "-1" is the success value. Any other result shows the message for the current
            ' toolbar action and leaves the form as it is.
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' The newest action goes in front, separated by "#", and the earlier toolbar state
                ' is kept after it.
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' These flags are read by ProcClearAction on a later step. True after a save makes
                ' the next Clear empty both key and non-key fields.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to process Get History action "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Get History values from Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''-----------
    Private Sub ProcGetHistoryAction()
        Dim retval As Object
        Try
            retval = FnGetHistoryValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' False keeps the loaded record on screen when Clear runs after a fetch.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to process Get Draft action to fetch draft values from Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Get Draft action to fetch draft values from Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''------------------
    Private Sub ProcGetDraftAction()
        Dim retval As Object
        Try
            retval = FnGetDraftValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                'If its a page in add mode then (saved as DRAFT) then on click of modify button 
                'display non key fields disable cmd bars for add mode
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to process Get Unauthorised action to fetch Unauthorised values from Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Unauthorised action to fetch Unauthorised values from Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''------------------------
    Private Sub ProcGetUnauthorised()
        Dim retval As Object
        Try
            retval = FnGetUnauthorised()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                'Donot pass true so that modified si not displayed
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Process Approval action to update values in Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Approval action to update values in Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''-------
    Private Sub ProcApprovalAction()
        Dim retval As Object
        Try
            retval = FnSaveValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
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

#Region " Procedure to Process Reject action to update values in Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Reject action to update values in Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcRejectAction()
        Dim retval As Object
        Try
            retval = FnSaveValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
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

#Region " Procedure to Process Confirm action to update values in Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Confirm action to update values in Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''---------
    Private Sub ProcConfirmAction()
        Dim retval As Object
        Try
            retval = FnSaveValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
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

#Region " Procedure to Process Execute action to update values in Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Execute action to update values in Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''-----------
    Private Sub ProcExecuteAction()
        Dim retval As Object
        Try
            retval = FnExecuteValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                ' Execute neither reloads from the dataset nor changes the toolbar history or
                ' clear flags. It only reports the result.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Process Print action "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Print action for Reports</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcPrintAction()
        Dim retval As Object
        Dim drDsFlds As DataRow
        Try
            retval = FnPrintValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                ' Printing needs dsFlds loaded with at least one TBLCONTROLDEF row, whose URL
                ' column names the report.
                drDsFlds = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(drDsFlds("URL")))
                drDsFlds = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Process Delete action to update values in Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Delete action to update values in Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcDeleteAction()
        Dim retval As Object
        Try
            retval = FnDeleteValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                ' Delete leaves the clear flags as the previous action set them, so the next Clear
                ' follows that earlier state.
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region " Procedure to Process Cancel action to clear all CTls "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Cancel action to screen Ctls to empty obtained from Db</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcCancelAction()
        Try
            'Added to clear parent screen key fields when the child page is accessed seperately
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            ' The status bar is blanked both on screen and in the entity collection, so it stays
            ' empty after the collection is stored and read back.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The stored parent toolbar action for this screen is dropped so a later request does
            ' not restore it.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            'After Cancel put taskname blank
            FnChangeColValues("evTaskName", "", False)

            FnClearCtls()
            ' Controls are cleared before the dataset they were filled from.
            FnClearDataset()
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Process Clear action to clear all CTls "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Clear action to screen Ctls to empty obtained from Db</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcClearAction()
        Try
            ' With no earlier flag, ViewState returns Nothing, and Nothing = True is False here,
            ' so on a first Clear neither block runs and only the dataset is cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()

                'Needed to retain the key fields if the screen is launched from another
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' SetFocus and this helper share the "focus" script key, and only the first script
                ' registered under a key is rendered. Checking first keeps the focus target
                ' already asked for in this request.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()

                'Needed to retain the non key fields if the screen is launched from another
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                ' If the key-field block above registered "focus", this non-key focus is skipped,
                ' so key fields win when both flags are set.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Process Edit action to get draft values from Db tables "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Process Edit action to get draft values from Db tables</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''-----------
    Private Sub ProcEditAction()
        Dim retval As Object
        Try
            retval = FnRetValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                'If a screen data is in Draft mode and cancelled then Modified Flag should be N
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' When the record has an unapproved change, a "D|Y:" segment goes between the
                    ' new action and the earlier toolbar state. For example, ToolTxt "E" and a
                    ' previous value "X" give "E#D|Y:X".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & "D" & "|" & "Y" & ":" & HDNDynTlBrChange.Value
                Else
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                End If

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' After the record is loaded, a "Y" here locks every field so the record can only
                ' be viewed.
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

#Region " Procedure to Process Add action to get the ctrls ready"
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Add action to empty the edit screen's ctls for new entries</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''---------
    Private Sub ProcAddAction()
        Dim retval As Object
        Try
            retval = FnRetValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                'If the screen is to be accessed singly then the parent fields should get cleared on add
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                ' Controls are cleared before FnRetriveFromDs so the values just fetched are not
                ' wiped. Reversing the two leaves an empty form.
                FnClearCtls()
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' Key fields stay for the next Clear and non-key fields are cleared, so several
                ' new entries can be made under the same keys.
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

#Region " Procedure to open Main Page with some value to view "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to open Main Page with some value to view</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''-------------------------
    Private Sub ProcMainPgOpenAction()
        Dim StrCurrModId As String
        Dim StrCurrScrId As String
        Dim strCurrmntpth As String
        Dim retval As Object
        Dim StrCurrAcr As String
        Try
            'Fetching of pagedata from querystrval hiddenvariable is formatted into labels-'
            StrCurrModId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrCurrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strCurrmntpth = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrCurrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            'This function should be used mostly everywhere else in the screens
            retval = FnRetValues()

            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' "N" records that the open failed. The flag is "Y" only after the record loads.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                ' The collection and dataset are stored before the view is built, so later
                ' postbacks can read them back under this screen id.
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
            ' "V" is set before the toolbar script and the history prefix, so both record the view
            ' action.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)

            ' Fields are disabled and focus goes to txtGetIt, which SetFocus only focuses when it
            ' is enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to run tool bar command "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to change the tool bar to the previous action</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub FnChangeToPreTBAction()
        Dim STRTBPRCLSCRIPT As String
        Try
            Dim strscrtyp As String
            ' Under late binding, an empty string compares equal to Nothing, so an empty ScrType
            ' also falls back to the child-page flag.
            If ViewState("ScrType") <> Nothing Then
                strscrtyp = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strscrtyp = "Y"
                Else
                    strscrtyp = "N"
                End If
            End If
            HdnScrType.Value = Trim(strscrtyp)
            ' The same screen type goes to both client calls and to HdnScrType, so the built
            ' toolbar and its button state agree.
            STRTBPRCLSCRIPT = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strscrtyp) & "');objTB.fnChangeTBBtn('" & Trim(strscrtyp) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", STRTBPRCLSCRIPT)

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to set foucs on passed control"
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to set focus to the required control</Summary>
    '''<param name="ctrl" type="String">Control Id </param>
    '''<remarks></remarks>
    ''----------
    Private Sub SetFocus(ByVal ctrl As String)
        Dim strFocus As String
        Try
            ' The disabled check stops the focus call on a control the page has disabled.
            strFocus = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to register Task Menu (In Progress) "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to register Task Menu</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strOMTaskFocus As String
        Try
            'And add the generatede task menu string into Client side Array variable
            strOMTaskFocus = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            'Comments: Two seperate client side function used for two different types of start calls
            If IsFromPB = False Then
                ' Separate keys let a normal task call and a PB call both be rendered in the same
                ' request. A second call with the same key is dropped.
                RegisterStartupScript("OMTask", strOMTaskFocus)
            Else
                'Writing the task menu registration from PBS page
                RegisterStartupScript("DefaultOMTask", strOMTaskFocus)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to all Task menu fields (In Progress) "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Clear Task menu Fields in DS which is already created for current Scrid</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim iRowIndex As Integer
        Dim drTblOMTask As DataRow
        Try
            ' The TBLOMTASK table must exist. Rows are kept and only their settings are blanked,
            ' so the task list keeps its length.
            For iRowIndex = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drTblOMTask = dsFlds.Tables("TBLOMTASK").Rows(iRowIndex)
                drTblOMTask("CTLID") = ""
                drTblOMTask("ENABLE") = ""
                drTblOMTask("VISIBLE") = ""
                drTblOMTask("READONLY") = ""
                drTblOMTask("ROWHIDE") = ""
                drTblOMTask("CLEARCTL") = ""
                drTblOMTask("FOCUSTOCTRL") = ""
                drTblOMTask = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Assign lables from model xml doc "
    ''--------------------------------------------------------------------
    '''<Summary>Procedure to Assign lables from model xml doc</Summary>
    '''<param></param>
    '''<remarks></remarks>
    ''----------
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim xmlNodes As XmlNodeList
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim strlookupnode As String
        Dim xmlnode As XmlNode
        Dim iCountCtls As Integer
        Try
            'The length of Prefix removes the cntrlid prefix 
            'so that the main control id can be retrieved to write into Xml node link as below
            ''<PageCtlCaption link="cntrlname"></PageCtlCaption>
            'ex: <PageCtlCaption link="TxtTst_Date"></PageCtlCaption>
            For iCountCtls = 0 To DView.Count - 1
                'Form the xml query string based on link value to find at which node the 
                'link value(control id ) is present
                strlookupnode = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(iCountCtls)("Name")), Prefix.Length + 2) & "']/PageCtlName"
                'Iterate as many controls are there in the page
                'Fetch the node based on query string derived above
                xmlnode = xmlDoc.SelectSingleNode(strlookupnode)
                ' Controls with no matching node in the model document are skipped.
                If Not IsNothing(xmlnode) Then

                    'Once the relavant node is fetched,
                    'based on parentnode get teh caption value since both caption and name will be in the same node
                    xmlNodes = xmlnode.ParentNode.SelectNodes("PageCtlCaption")
                    'If there are caption and name nodes with a parent  then
                    If xmlNodes.Count > 0 Then
                        'Assign label value 
                        xmlNodes.Item(0).InnerText = CStr(DView(iCountCtls)("Value"))
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
