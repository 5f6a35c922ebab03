Imports TTBS.BS_Gen
Imports TTDec
Imports System
Imports System.Data
Imports System.Web
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports OM_CustInfo

Partial Public Class UL_CDSCRecon
   Inherits System.Web.UI.Page

#Region " Variable Declaration & Global Var "

    '==========================================================
    '[Global Var to Hold the Language Name]
    '==========================================================

    '============================================================
    '[Global Var to Hold the Data Fields Related to the Page]
    '============================================================

    '------------------------------------
    '[Global Var for OM Object]
    '---------------------------------

    '======================================================
    '[Global Var to Declare the Enty Variable Collection]
    '======================================================  

    '-------------------------------------------------------
    '[Global Var to Get the Screen Type form Query String]
    '========================================================

    '-------------------------------------------------------
    '[Global Var to Know If the Page is Child or Not]
    '========================================================

    '------------------------------------------------------
    '[Global Var for Page has Child Page or Not]
    '=========================================================

#End Region

#Region "DEV Supplied Codes"

#Region "Local Subs and Functions"

    ''' <summary>
    ''' Sends the browser to the top menu entry returned for this screen, user and job role.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsMnu As New DataSet
            Dim drMnu As DataRow
            Dim strLinkUrl As String
            Dim strNavUrl As String
            Dim strType As String

            dsMnu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMnu.Tables.Count > 0 Then
                ' Only the first row of the first table is used, and that table must hold at least
                ' one row whenever any table is returned.
                drMnu = dsMnu.Tables(0).Rows(0)
                ' HdnPageQryStrVal is borrowed to hold the target menu's values so FnRetPageHdnVal
                ' can read them by position. It is put back before the script is built, so the
                ' rest of this request still sees this page's own menu, screen and path.
                Dim SvPageQryStrVal As String = HdnPageQryStrVal.Value
                ' Field order is fixed: 1 MId, 2 ScrId, 3 MenuPath, 4 AccessRights, joined by "|".
                ' For example, "M10|S20|Recon|RW" gives MID=M10, SCR=S20, MPT=Recon and ACR=RW in
                ' the URL built below.
                HdnPageQryStrVal.Value = FnChkDBNull(drMnu("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMnu("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMnu("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMnu("AccessRights").Trim(), "String")
                strNavUrl = FnChkDBNull(drMnu("link").Trim(), "String")
                strType = FnChkDBNull(drMnu("MnuType").Trim(), "String")
                ' A menu of type "M" opens its link as stored. Any other type gets the four values
                ' appended as ACR, MID, SCR and MPT query parameters.
                If strType = "M" Then
                    strLinkUrl = strNavUrl
                Else
                    strLinkUrl = strNavUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) _
                                & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) _
                                & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = SvPageQryStrVal
                drMnu = Nothing
                Dim ScriptStr As String
                'Build a Javascript to Call the JS Function and Pass the Link as Argument
                ScriptStr = "<SCRIPT language='javascript'>FnLinkUp('" & HttpUtility.JavaScriptStringEncode(strLinkUrl) & "')</SCRIPT>"
                ' Startup scripts are registered once per key, so a second "CloseMenu"
                ' registration in the same response is ignored.
                RegisterStartupScript("CloseMenu", ScriptStr)
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace, and
            ' every handler in this page does the same.
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)                             'to get ScrKey
            ' The session key is the screen id (field 2) plus "EntColl", so each screen keeps its
            ' own copy and two windows on the same screen share it.
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)                             'to get ScrKey
            ' When nothing is stored yet, procInitEntVar rebuilds the collection rather than
            ' leaving it empty.
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' When nothing is stored, dsFlds keeps its current value, which is Nothing on a fresh
            ' request. Any read of its tables must therefore follow a successful store.
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                ' The branch default language is used whenever no browser language is in the
                ' session.
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' This is the server's calendar date, which can differ from the business date shown
            ' just above.
            sbDatePnl.InnerText = Now.Date

            'Set Record Modified Status to false
            FnRecModifyStatus(False)

            'To get Screen Type from Query String
            StrScrType = Request.QueryString("SCRTYP")

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues()
        Try

            'Setting value to MenuId, Screen Id and Menu Path
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ' The header shows bank and branch joined by "-".
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' The user panel shows the user id followed by the job role in brackets, as
            ' "user[role]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcDraftAction()
        Try
            Dim RtnVal
            RtnVal = FnSaveValues()
            ' "-1" is the success code in every action here. Any other value shows the message for
            ' the current toolbar action and leaves the screen as it was.
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' The current action code is prepended with "#". For example, ToolTxt "F" and a
                ' previous value "V#x" give "F#V#x".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' ProcClearAction reads these flags. Because ViewState persists, they also apply
                ' to later postbacks until another action resets them.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            'Retrieves the HISTORY record.
            Dim RtnVal

            RtnVal = FnGetHistoryValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ' Leaving here keeps the screen and the clear flags untouched when the history
                ' fetch fails.
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)   'To show non-key field and make other fields as not editable
            FnEnableBtnCtls(True)           'To make all the button control in the page as editable
            ' This registers the "focus" startup key, which makes ProcClearAction skip its own
            ' first-control focus in the same response.
            SetFocus("txtGetIt")
            'To load the child menu and enable or disable child tool tip/tab on e-view
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            'Retrieves the draft record.
            Dim RtnVal

            RtnVal = FnGetDraftValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)    'Key field are disabled.
            FnEnableBtnCtls(True)           'To make all the button control in the page as editable
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Try
            'Retrieves the UnAuthorised record.
            Dim RtnVal
            RtnVal = FnGetUnauthorised()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)  'To show non-key field and make other fields as not editable
            FnEnableKeyCtls(False)          'To make all the key control in the page as not editable
            FnEnableSubKeyCtls(False)       'To make all the sub-key control in the page as not editable
            FnEnableBtnCtls(True)           'To make all the button control in the page as editable
            SetFocus("txtGetIt")
            'To load the child menu and enable or disable child tool tip/tab on e-view
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim RtnVal

            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim RtnVal

            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            'Save and clear the page to new.
            Dim RtnVal
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                ViewState("DoLdCMenu") = "Y"
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            Dim RtnVal
            RtnVal = FnExecuteValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                ' Unlike the save-type actions, a successful execute does not reload the screen or
                ' reset the clear flags.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            Dim RtnVal
            RtnVal = FnPrintValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Load the Report Control definition and generate the report
                Dim drDEdt As DataRow
                ' This needs dsFlds loaded with a TBLCONTROLDEF table of at least one row, and
                ' only the URL of its first row is used.
                drDEdt = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drDEdt("URL"))
                drDEdt = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            Dim RtnVal
            RtnVal = FnDeleteValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)        'Confirmation for Delete on Task
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        Try
            'All the fields cleared, as if it is a new record.
            'Clear record modified status controls
            If Not IsChildPage Then
                FnClearParentFrmCtls()                          'To clear the parent form controls
                FnClearParentFrmKeyCtls()                       'To clear the parent form key controls
            End If
            ViewState("DoLdCMenu") = "N"                        'To load the child status for e-view tool tip/tab
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The stored column values are blanked as well as the status bar, so the old status
            ' does not reappear when record data is bound again.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' This drops the saved parent toolbar action for this screen only; the key is the
            ' screen id plus "PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            'Clears the appropriate fields as though it is a first instance.
            'check the key field.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A focus script that is already queued wins, and the first-control focus is only
                ' a fallback.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            'To make the page ready for editing,keep Key fields as disabled and editable for remaining fields.
            Dim RtnVal
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()       'main retrieval

            ' Both checks always run because Or does not short-circuit. When either holds, "D|Y:"
            ' is inserted after the action code, e.g. "M#D|Y:" followed by the previous value.
            If FnRtnColValue("evRecModifiedStatus") = "Y" Or FnRtnColValue("evRecAcctStatus") = "O" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)    'To show non-key field, key are disabled
            FnEnableBtnCtls(True)           'TO enable all the button control in the page
            'Disable all Control and Subcontrols
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If

            ViewState("DoLdCMenu") = "Y"
            'MODIFY--->Enable Acct Child Tool Tips Tabs on eView
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try

            Dim RtnVal
            RtnVal = FnRetValues()
            ' On failure the method returns before clearing, so the record on screen is kept.
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            'To make the page ready for new record to be added. 

            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            ' Controls are cleared before FnRetriveFromDs so the new record binds onto empty
            ' controls.
            FnClearCtls()               'To clear all the controls in the page 
            FnRetriveFromDs()           'To initialize all the data and bind it to the screen
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Keeping ClrKeyFlds False while ClrNonKeyFlds is True lets a later Clear keep the
            ' keys that were entered.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True) 'Keys field are disabled.
            FnEnableBtnCtls(True)       'To enable all the button control in the page
            ViewState("DoLdCMenu") = "Y"
            'ADD---->Enable Acct Child Tool Tips Tabs on eView
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            Dim RtnVal
            Dim strMID, strScrID, strMPT, strACR As String
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            RtnVal = FnRetValues()
            ' On failure nothing is stored in the session and the child tabs stay disabled.
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"            'To retain e-views tool tip/tab as disable
                Exit Sub
            End If
            'Main Page Open Action. Asign value to Storage
            AsgnEntColintoStorage()
            ' Both the entity collection and dsFlds are stored before the view step, so later
            ' postbacks can read them back from the session.
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"            'To enable e-views tool tip/tab for every action if child is present
            ProcViewPgOpenAction()                  'To avoid duplicate the code, it just calls the View action after open
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            'View retrieval, initializes fields and all fields are disabled.
            ToolTxt.Value = "V"
            ' ToolTxt has just been forced to "V", so the toolbar change value below always starts
            ' with "V#", even when called from the open action.
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)             'To disable all the control in the page
            FnEnableSubCtls(False)          'To disable all the subcontrol in the page
            FnEnableBtnCtls(True)           'To enable all the button control in the page

            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Try
            Dim scriptstr As String
            Dim ScrTyp As String

            'Check If the ScrType is available in ViewState
            If ViewState("ScrType") <> Nothing Then
                ScrTyp = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    ScrTyp = "Y"
                Else
                    ScrTyp = "N"
                End If
            End If

            ' An empty or missing ScrType in ViewState falls back to "Y" when the page has child
            ' pages and "N" otherwise. The same value goes to the hidden field and to the toolbar
            ' script.
            HdnScrType.Value = Trim(ScrTyp)
            ' The toolbar is built and then its buttons are switched, both with the same screen
            ' type.
            scriptstr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(ScrTyp) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", scriptstr)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            ' All callers share the "focus" key, so only the first focus request in a response
            ' takes effect.
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String
            StrScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a default task script and an OMTask script both run in the same
            ' response, and each key still runs at most once.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The parameter dsFlds shadows the page field of the same name, and the dataset passed in is
    ''' the one changed.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim iCounter As Integer

            ' Rows are kept and only their control settings are blanked, so the row count stays
            ' the same. The table TBLOMTASK must exist.
            For iCounter = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With (dsFlds.Tables("TBLOMTASK").Rows(iCounter))
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim nodlist As XmlNodeList
            Dim node As XmlNode
            Dim strXPath As String
            Dim nLoopCount As Integer
            For nLoopCount = 0 To DView.Count - 1
                'search node with the name
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView(nLoopCount)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(strXPath)

                If Not IsNothing(node) Then
                    nodlist = node.ParentNode.SelectNodes("PageCtlCaption")

                    ' Only the first PageCtlCaption under the matched control is set, and rows
                    ' with no matching node are skipped.
                    If nodlist.Count > 0 Then
                        nodlist.Item(0).InnerText = DView(nLoopCount)("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#End Region

#Region "Generated Code"

#End Region

End Class
