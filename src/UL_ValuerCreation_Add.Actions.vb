' Handles the toolbar actions of the UL_ValuerCreation_Add page, plus the session, hidden-field
' and client-script helpers those actions share. Most actions call a data routine and compare its
' result with "-1", which means success. Any other result shows the error messages for the current
' ToolTxt code. On success, the record actions reload the controls from the dataset, put ToolTxt
' and "#" in front of HDNDynTlBrChange, and set the ViewState flags ClrKeyFlds and ClrNonKeyFlds,
' which ProcClearAction reads later. The field dataset dsFlds is kept in a session entry keyed by
' the second value of HdnPageQryStrVal. Focus, toolbar, report and task behaviour is sent to the
' browser as startup scripts registered under fixed keys.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Xml
Imports WELNONOFRW
Imports OM_CustInfo
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page

#Region " Data Definition "

    'Issue ID:82879
#End Region

#Region " Page Controls "

#End Region

#Region " Ds Field(s) Session Assignment(s) / Ds Field(s) Retrieve(s) "

    ''' <summary>
    ''' Stores dsFlds in the session under the screen id followed by "Dsflds", so a screen id of
    ''' "S1" uses the key "S1Dsflds". This is the same key GetDsfldsFrmSession reads. Either branch
    ''' leaves the entry holding the current dsFlds.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession() 'Session Added to slove ViewState error
        Try
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScreenId & "Dsflds") Is Nothing Then
                Session.Add(strScreenId & "Dsflds", dsFlds)
            Else
                Session(strScreenId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Restores dsFlds from the per-screen session entry written by AsgnDsfldsintoSession. When no
    ''' entry exists, dsFlds keeps whatever value it already had instead of being set to Nothing.
    ''' </summary>
    Private Sub GetDsfldsFrmSession() 'Session Added to slove ViewState error
        Try
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScreenId & "Dsflds")) Is Nothing Then
                dsFlds = Session(strScreenId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


#End Region

#Region " Refresh Sessions "

    ''' <summary>
    ''' Refreshes the per-request values taken from the session: the language code, the business
    ''' date and the status-bar date. It also resets the record-modified status. StrScrType is read
    ''' from the SCRTYP query-string value and is later passed on unchanged in the redirect built by
    ''' ProcMainPgOpenAction.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' The user's browsing language takes priority; the branch default is used only when
            ' the user value is missing.
            If Not IsNothing(Session("evUsrBrwLang")) Then 'User Selected Browsing Language Code
                strlang = Session("evUsrBrwLang")
            Else 'Bank Defined Default Language Code
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt") 'Current Busnsdt
            sbDatePnl.InnerText = Now.Date 'System Date
            FnRecModifyStatus(False)

            'Issue ID:82879 Changes Starts Here
            StrScrType = Request.QueryString("SCRTYP") 'Holds Script Type (Multi Block - M / Single Block - S)
            'Issue ID:82879 Changes Ends Here

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Assign Entry Level Values "

    Private Sub ProcAsgnEntValues()
        Try
            ' The first three values of HdnPageQryStrVal feed the menu id, the screen id and the
            ' menu path. The second value is the same one the session helpers use as their key
            ' prefix.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) 'MenuId Assignment
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) 'ScreenId Assignment
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3) 'Menu Path Assignment
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName") 'Bank name Assignment 
            LBLCmpName.Text = Session("evCmpName") 'Component Name
            tdPrdDesc.InnerText = Session("evPrdDesc") 'Product Description
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]" 'Retrives the Usr id and Job Role
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Page ToolBar Action Source "

#Region " <TOOLBAR SOURCE> "

#Region " DRAFTACTION "

    ''' <summary>
    ''' Saves the record through FnSaveValues. On success it reloads the controls from the dataset
    ''' and sets both clear flags, so the next ProcClearAction wipes the key and non-key controls.
    ''' It then shows the save message under the code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim objSaveConfirm As Object
            objSaveConfirm = FnSaveValues()
            ' The result is compared as a string: anything other than "-1" is treated as a
            ' failure, and the messages for the trimmed ToolTxt code are shown.
            If objSaveConfirm <> "-1" Then  'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'Procedure To Fetch Error Msgs(s) 
            Else
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                ' Puts the current toolbar code in front of the previous change list. For example,
                ' ToolTxt "F" with an existing value "X" gives "F#X".
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value  'Changes in Toolbar Javascript
                ViewState("ClrKeyFlds") = True 'Clear Key Flag On
                ViewState("ClrNonKeyFlds") = True 'Clear Non-Key Flag On
                ' HdnErrMsgTxt is set to "-1" only on this success path; the error branch leaves
                ' it unchanged.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True) 'Display ToolBar Save Success Msg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " GETHISTORYACTION "

    ''' <summary>
    ''' Loads the history data for a key record. Both clear flags are set off so that a later clear
    ''' keeps the loaded values, toolbar buttons are enabled, and focus is requested on txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim objRes As Object
            objRes = FnGetHistoryValues() 'Retrive Data For A Key Record
            If objRes <> "-1" Then 'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'Procedure To Fetch Error Msgs(s)
            Else 'Data For A Valid Key Record
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False 'Clear Key Flag Off
                ViewState("ClrNonKeyFlds") = False 'Clear Non-Key Flag Off
                FnShowNonKeyFlds(False, True) 'Set CtlMode / Make All Ctls Modeless
                FnEnableBtnCtls(True) 'Enabling Toolbar Button(s)
                SetFocus("txtGetIt") 'Sets Focus To The Given Control
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " GETDRAFTACTION "

    ''' <summary>
    ''' Same flow as ProcGetHistoryAction, but passes True as the first argument of FnShowNonKeyFlds
    ''' and does not register a focus script.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim objRes As Object
            objRes = FnGetDraftValues() 'Retrive Data For A Key Record
            If objRes <> "-1" Then 'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'Procedure To Fetch Error Msgs(s)
            Else 'Data For A Valid Key Record
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False 'Clear Key Flag Off
                ViewState("ClrNonKeyFlds") = False 'Clear Non-Key Flag Off
                FnShowNonKeyFlds(True, True) 'Set CtlMode / Make All Ctls Modeless
                FnEnableBtnCtls(True) 'Enabling Toolbar Button(s)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " GETUNAUT "

    ''' <summary>
    ''' Loads an unauthorised record for viewing. Besides the shared success steps, it disables the
    ''' key and sub-key controls, so the loaded key cannot be edited before an approve or reject.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim objRes As Object
            objRes = FnGetUnauthorised()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False 'Clear Key Flag Off
                ViewState("ClrNonKeyFlds") = False 'Clear Non-Key Flag Off
                FnShowNonKeyFlds(False, False) 'Set CtlMode / Make All Ctls Modeless
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True) 'Enabling Toolbar Button(s)
                SetFocus("txtGetIt") 'Sets Focus To The Given Control
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " APPROVEACTION "

    ''' <summary>
    ''' Approve, Reject and Confirm all go through FnSaveValues and follow the Draft flow. They
    ''' differ only in the success message code passed to FnShowMsgPage: "AP", "R" or "CN".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim objSaveConfirm As Object
            objSaveConfirm = FnSaveValues()
            If objSaveConfirm <> "-1" Then  'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'Procedure To Fetch Error Msgs(s) 
            Else
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value  'Changes in Toolbar Javascript
                ViewState("ClrKeyFlds") = True 'Clear Key Flag On
                ViewState("ClrNonKeyFlds") = True 'Clear Non-Key Flag On
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True) 'Display ToolBar Approve Success Msg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " REJECTACTION "

    Private Sub ProcRejectAction()
        Try
            Dim objSaveConfirm As Object
            objSaveConfirm = FnSaveValues()
            If objSaveConfirm <> "-1" Then  'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'Procedure To Fetch Error Msgs(s) 
            Else
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value  'Changes in Toolbar Javascript
                ViewState("ClrKeyFlds") = True 'Clear Key Flag On
                ViewState("ClrNonKeyFlds") = True 'Clear Non-Key Flag On
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True) 'Display ToolBar Reject Success Msg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " CONFIRMACTION "

    Private Sub ProcConfirmAction()
        Try
            Dim objSaveConfirm As Object
            objSaveConfirm = FnSaveValues()
            If objSaveConfirm <> "-1" Then  'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'Procedure To Fetch Error Msgs(s) 
            Else
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value  'Changes in Toolbar Javascript
                ViewState("ClrKeyFlds") = True 'Clear Key Flag On
                ViewState("ClrNonKeyFlds") = True 'Clear Non-Key Flag On
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True) 'Display ToolBar Confirm Success Msg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " EXECUTEACTION "

    ''' <summary>
    ''' Unlike the save actions, success here neither reloads the controls nor changes the toolbar
    ''' or the clear flags. It only marks HdnErrMsgTxt and shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim objExecuteConfirm As Object
            objExecuteConfirm = FnExecuteValues()
            If objExecuteConfirm <> "-1" Then 'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " PRINTACTION "

    ''' <summary>
    ''' On success, reads the report address from the URL column of the first TBLCONTROLDEF row and
    ''' opens it in a pop-up through ProcGenerateRpt. If that table has no rows, the row lookup
    ''' throws, and the exception is rethrown.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim objPrint As Object
            objPrint = FnPrintValues()
            If objPrint <> "-1" Then 'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drCtlDefRow As DataRow = dsFlds.Tables.Item("TBLCONTROLDEF").Rows.Item(0)
                ProcGenerateRpt(drCtlDefRow.Item("URL"))
                drCtlDefRow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " DELETEACTION "

    ''' <summary>
    ''' On success, reloads the display and the toolbar state, then shows the "D" message. The clear
    ''' flags keep whatever values they had before.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim objRes As Object
            objRes = FnDeleteValues()
            If objRes <> "-1" Then 'if error occurs
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs() 'Retrive Values From DataSet For Display
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True) 'Display ToolBar Delete Success Msg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " CANCELACTION "

    ''' <summary>
    ''' Resets the page to an empty state. The parent-frame controls are cleared only when this is
    ''' not a child page. The four status-bar fields are blanked both on screen and in their
    ''' matching ev columns, so the two stay consistent.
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
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            ' Hides the child menu that ProcChildMenu may have shown.
            Xml2.Visible = False

            ' Both flags on means that a following ProcClearAction clears the key and non-key
            ' controls.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing 'Sets focus to the specified control
            ' Drops the per-screen parent toolbar action entry; its key uses the same screen-id
            ' prefix as the dsFlds session entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls() 'Clear The Ctls
            FnClearDataset() 'Clear The Dataset If Any
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True) 'Set CtlMode / Make All Ctls Modeless
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " CLEARACTION "

    ''' <summary>
    ''' Clears only the groups whose ViewState flag is True. An unset flag compares as False, so
    ''' nothing in that group is cleared. The first control is focused only when no "focus" script
    ''' has already been registered in this request, so a SetFocus call made earlier wins. The
    ''' dataset is always cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls() 'Clear Key Ctls
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl() 'Focus 1st KCtl, If Js Focus Not Set
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls() 'Clear Non-Key Ctls
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl() 'Focus 1st Ctls, If Js Focus Not Set
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " EDITACTION "

    ''' <summary>
    ''' Loads the record for editing and leaves both clear flags off, so the loaded values survive a
    ''' clear.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim objRes As Object
            objRes = FnRetValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' When the record is flagged as modified, "D|Y:" is inserted after the "#". For
            ' example, ToolTxt "M" with an existing value "X" gives "M#D|Y:X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " ADDACTION "

    ''' <summary>
    ''' Prepares a new entry after FnRetValues succeeds. Non-key controls are cleared before the
    ''' dataset is displayed. The flags are set so that a later clear wipes only the non-key
    ''' controls and keeps the entered key.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim objRes As Object
            objRes = FnRetValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True) 'Enabling Toolbar Button(s)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " OPEN (Main,Child) PAGE "

    ''' <summary>
    ''' After FnRetValues succeeds, stores the entry-level values and dsFlds for the next page. It
    ''' then redirects with the same menu id, screen id, menu path and ACR value, plus SCRTYP and,
    ''' for child pages, CHILD=YES.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim Mnid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim MnPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim Acr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim Dsres As Object
            Dsres = FnRetValues()
            ' DoLdCMenu records whether the child menu should load: "N" after a failed fetch, "Y"
            ' before the redirect.
            If Dsres <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage() 'Assign Entry Level Col(s) Values Into Storage
                ' dsFlds must be in the session before the redirect, because the next request
                ' reads it back through GetDsfldsFrmSession.
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Passing False to Response.Redirect does not end the response at this point;
                    ' the rest of the request still runs.
                    Response.Redirect(StrOpenPageName & "?ACR=" & Acr & "&MID=" & Mnid & "&SCR=" & ScrId & "&MPT=" & MnPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & Acr & "&MID=" & Mnid & "&SCR=" & ScrId & "&MPT=" & MnPath & "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " VIEW(Pop-Up) PAGE "

    ''' <summary>
    ''' Opens the record read-only. ToolTxt is forced to "V" first, so the toolbar script and the
    ''' change list both use the view code. All controls and sub-controls are disabled, while
    ''' toolbar buttons stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs() 'Retrive Values From DataSet For Display
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True) 'Enabling Toolbar Button(s)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the toolbar screen type in this order: the stored ViewState("ScrType") if set,
    ''' otherwise "Y" when blnHasChildPage is true, otherwise "N". The value is saved in HdnScrType
    ''' and sent to the client toolbar-building script.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrTBScr As String
            Dim StrScrType1 As String
            If ViewState("ScrType") <> Nothing Then
                StrScrType1 = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                StrScrType1 = "Y"
            Else
                StrScrType1 = "N"
            End If
            HdnScrType.Value = Trim(StrScrType1)
            StrTBScr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType1) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType1) & "');</SCRIPT>"

            RegisterStartupScript("ChangeToPreTBAction", StrTBScr)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#End Region


#End Region

#Region " Page Toolbar Action Sink "

#Region " <TOOLBAR SINK> "

#Region " SETFOCUS "

    ''' <summary>
    ''' Registers a script that focuses the named element only if it is not disabled. Because the
    ''' key is always "focus", the first SetFocus call in a request is the one sent, and
    ''' ProcClearAction checks this key before setting its own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String

            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " REGISTER OM TASK "

    ''' <summary>
    ''' Wraps the given script text in a script block. Page-builder calls use the key
    ''' "DefaultOMTask" instead of "OMTask", so both task scripts can be sent in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strTaskScr As String
            strTaskScr = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strTaskScr)
            Else
                RegisterStartupScript("DefaultOMTask", strTaskScr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-state columns in every TBLOMTASK row while keeping the rows
    ''' themselves. The ByRef parameter hides the field of the same name, so the caller chooses
    ''' which dataset is reset.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intLoopCnt As Integer
            'Updating the OMTask Dataset - To avoid Overwriting of the ViewState Values
            For intLoopCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim DRCan As DataRow
                DRCan = dsFlds.Tables.Item("TBLOMTASK").Rows.Item(intLoopCnt)
                DRCan("CTLID") = ""
                DRCan("ENABLE") = ""
                DRCan("VISIBLE") = ""
                DRCan("READONLY") = ""
                DRCan("ROWHIDE") = ""
                DRCan("CLEARCTL") = ""
                DRCan("FOCUSTOCTRL") = ""
                DRCan = Nothing
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " XML CUSTOMISATION "

    ' Assigns the data view values to the control captions of the menu xml
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The prefix is the first HdnPageQryStrVal value, and control names in the view are
        ' expected to start with it.
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim CtlCaptions As XmlNodeList
        Dim StrXpath As String
        Dim XmlNod As XmlNode
        Dim i As Integer
        Try
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so it skips the prefix plus one separator character. With a
                ' prefix "M12", the name "M12_txtA" becomes "txtA". The path starts at the
                ' document node, so the root element must be DETAIL.
                StrXpath = "DETAIL/Table[PageCtlName='" & Mid(DView(i).Item("Name"), Prefix.Length + 2) & "']/PageCtlName"
                XmlNod = xmlDoc.SelectSingleNode(StrXpath)
                If Not IsNothing(XmlNod) Then
                    CtlCaptions = XmlNod.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption beside the matched name is overwritten; names
                    ' with no matching node are skipped.
                    If CtlCaptions.Count > 0 Then CtlCaptions.Item(0).InnerText = DView(i).Item("Value")
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Child Menu "

    ''' <summary>
    ''' Builds the child-menu XML from the datasets returned by ObjOmMgr.FnGetChildMnuDetl and shows
    ''' it in Xml2. The menu id comes from the MID query value when present, otherwise from the
    ''' first hidden value. The menu is hidden when the first table's first column is named "Exit"
    ''' or when the second table is empty.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsXml As New DataSet
            Dim intTableCount As Integer
            Dim intLoopCntr As Integer
            Dim StrMId As String
            Dim ChildXml As String
            Dim Xdoc As New XmlDocument

            If Request.QueryString("MID") <> "" Then
                StrMId = Request.QueryString("MID")
            Else
                StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            dsXml = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMId, Session("evJobRole")) 'Calling to xml class
            dsXml.DataSetName = "menubars" '(First Table Name)
            If dsXml.Tables.Count > 0 Then
                dsXml.Tables(0).TableName = "menus" 'For Naming All Other Tables
                If dsXml.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsXml.Tables.Count > 1 Then
                If dsXml.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsXml.Tables(1).TableName = "items"
                Dim dsRelation As DataRelation
                ' Nests the first item level under menus, matching the first column of each table.
                dsRelation = New DataRelation("items", dsXml.Tables(0).Columns(0), dsXml.Tables(1).Columns(0), True)
                dsXml.Relations.Add(dsRelation)
                dsRelation.Nested = True
            End If
            intTableCount = dsXml.Tables.Count - 1
            ' Renames each item table to itemsN and nests table N+1 under table N, matching column
            ' 1 of the parent with column 0 of the child. This produces one XML level per table.
            For intLoopCntr = 1 To intTableCount
                dsXml.Tables(intLoopCntr).TableName = "items" & intLoopCntr
                If (intLoopCntr + 1) <= dsXml.Tables.Count - 1 Then
                    Dim dsRelation1 As DataRelation
                    dsRelation1 = New DataRelation("items" & intLoopCntr, dsXml.Tables(intLoopCntr).Columns(1), dsXml.Tables(intLoopCntr + 1).Columns(0), True)
                    dsXml.Relations.Add(dsRelation1)
                    dsRelation1.Nested = True
                End If
            Next
            ChildXml = dsXml.GetXml()
            If dsXml.Tables.Count > 1 Then
                intTableCount = dsXml.Tables.Count - 1
                For intLoopCntr = 1 To intTableCount
                    ' Gives every level the same element name. With tables menus, items1 and
                    ' items2, both <items1> and <items2> become <items>. The closing ">" in the
                    ' search text keeps "<items1>" from matching "<items10>".
                    ChildXml = Replace(ChildXml, "<items" & intLoopCntr & ">", "<items>")
                    ChildXml = Replace(ChildXml, "</items" & intLoopCntr & ">", "</items>")
                Next
            End If
            ' With no tables, nothing is loaded, and Xml2 keeps its current document and
            ' visibility.
            If dsXml.Tables.Count > 0 Then
                Xdoc.LoadXml(ChildXml)
                Xml2.Document = Xdoc
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " REPORT PRINTING "

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strScript As String
            ' Doubles backslashes so the path stays intact inside the single-quoted JavaScript
            ' string.
            StrReportPath = StrReportPath.Replace("\", "\\")

            strScript = "<script language='javascript'>" & _
                       "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                 "</script>"

            ' Registered under "OpenReport", so only one report window script is sent per
            ' response.
            RegisterStartupScript("OpenReport", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#End Region


#End Region

End Class
