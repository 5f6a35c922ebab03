' Code-behind for a page that runs toolbar actions (save, fetch, approve, reject, confirm,
' execute, print, delete, cancel, clear) against a record and keeps screen state between requests.
' Each action calls an Fn helper that returns "-1" when it passes. On "-1" the action reloads the
' controls, updates the toolbar hint in HdnDynTlBrChange, sets the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds that ProcClearAction later reads, and shows a result message; otherwise it shows
' the message for the current ToolTxt. Per-screen data lives in Session under keys prefixed with
' the screen id taken from the pipe-delimited HdnPageQryStrVal. Client behaviour (focus, toolbar,
' report window, navigation) is sent as startup scripts registered under fixed keys.
Imports System.Xml
Imports System.Data
Imports System.Collections.ObjectModel
Imports System.IO
Imports Microsoft.VisualBasic.Strings

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

#Region "Class level declarations"

#End Region
    ''' <summary>
    ''' Finds the menu entry to return to and sends the browser there. HdnPageQryStrVal is
    ''' overwritten with the menu row's four fields so FnRetPageHdnVal can read them back by
    ''' position, then it is restored so later calls still see this screen's ids.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsQry As New DataSet
            Dim strLink As String
            Dim strNewLink As String
            Dim strOrgQrystr As String
            Dim strJavaCloseScr As String
            ' The first argument joins the screen id, user id and current time of day into one
            ' string. The other arguments are the module id, user and job role from Session.
            dsQry = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsQry.Tables.Count > 0 Then
                ' Only the first row is read, so the first table must contain at least one row.
                With dsQry.Tables.Item(0).Rows(0)
                    strOrgQrystr = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strLink = FnChkDBNull(.Item("link").Trim, "String")
                    Dim strMnuTyp As String = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' A type "M" entry uses its link unchanged. Any other type gets the query
                    ' string built below, for example link "Page.aspx" with MId A, ScrId B,
                    ' MenuPath P and AccessRights R becomes "Page.aspx?ACR=R&MID=A&SCR=B&MPT=P".
                    If strMnuTyp = "M" Then
                        strNewLink = strLink
                    Else
                        strNewLink = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strOrgQrystr
                End With

                ' The link is encoded because it is placed inside a single-quoted JavaScript
                ' string literal.
                strJavaCloseScr = "<SCRIPT language='javascript'>FnLinkUp('" & System.Web.HttpUtility.JavaScriptStringEncode(strNewLink) & "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", strJavaCloseScr)
            End If

        Catch excp As Exception
            Throw
        End Try
    End Sub
#Region "To Store and get From ColnEntVarCol From Viewstate"
    ''' <summary>
    ''' Saves ColnEntVar under "&lt;screen id&gt;EntColl" so that several screens open in one
    ''' session do not overwrite each other's collections.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrID & "EntColl") Is Nothing Then
                Session.Add(StrScrID & "EntColl", ColnEntVar)
            Else
                Session(StrScrID & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar from Session. When nothing has been stored yet for this screen,
    ''' procInitEntVar builds it instead.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrID & "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(StrScrID & "EntColl"), Collection())
            Else
                Call procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub


#End Region
#Region "To Store and Get Dsflds From Sesstion "
    ''' <summary>
    ''' Same per-screen keying as the entity collection, using the suffix "Dsflds".
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrID & "Dsflds") Is Nothing Then
                Session.Add(StrScrID & "Dsflds", dsFlds)
            Else
                Session(StrScrID & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When no dataset has been stored for this screen, dsFlds keeps whatever value it already has.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrID & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(StrScrID & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Refresh Status Bar Sessions"
    ''' <summary>
    ''' The user's browser language takes precedence. The branch default language is used only when
    ''' the browser language is absent from Session.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CType(Session("evUsrBrwLang"), String)
            Else
                strlang = CType(Session("evBrDefLangId"), String)
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Assign values to Enitites"
    ''' <summary>
    ''' Fields 1 and 2 of HdnPageQryStrVal become the hidden menu and screen ids, and field 3
    ''' becomes the displayed menu path. The remaining header texts come from Session.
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
#End Region

#Region "Procedures that define behaviour for fxns/tasks"
#Region "p1 series  Save Actions  " ' *** BUSINESS LAYER  TASK ***

    ''' <summary>
    ''' FnSaveValues returns "-1" on success. After a successful save both ClrKeyFlds and
    ''' ClrNonKeyFlds are set, so the next ProcClearAction empties key and non-key fields alike.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim objRetVal As Object
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else

                FnRetriveFromDs()
                ' The current action code is prepended with "#", so values build up across calls.
                ' For example, ToolTxt "S" and an existing "X" give "S#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history into the controls and keeps both clear flags off, so the fetched values
    ''' survive a later clear. Non-key fields are shown but not made editable.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim objRetVal As Object
            objRetVal = FnGetHistoryValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False)
            FnEnableBtnCtls()
            SetFocus("txtGetIt")
        Catch
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the history fetch, except that non-key fields are shown as editable and focus
    ''' is not moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim objRetVal As Object
            objRetVal = FnGetDraftValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True)
            FnEnableBtnCtls()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads an unauthorised record for review. Key and sub-key controls are disabled so that a
    ''' different record cannot be keyed while this one is shown.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim objRetVal As Object
            objRetVal = FnGetUnauthorised()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls()
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ProcApprovalAction, ProcRejectAction and ProcConfirmAction share the save-then-reload flow
    ''' of ProcDraftAction. They differ only in the result code passed to FnShowMsgPage.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else

                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else

                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else

                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Execute neither reloads the controls nor changes the toolbar hint or the clear flags. On
    ''' success it only marks the error text and shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnExecuteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the report URL is taken from the first row of TBLCONTROLDEF. dsFlds must
    ''' therefore be loaded and that table must have a row.
    ''' </summary>
    Private Sub ProcPrintAction()

        Try
            Dim objRetVal As Object
            Dim drowCtlR As DataRow
            objRetVal = FnPrintValues()
            If objRetVal <> "-1" Then
                'Still the validations not passed through
                'Invalid Entries found in Textboxes
                'Adding the custom error Message to the Messagin box control
                FnShowMsgPage(ToolTxt.Value.Trim)

            Else

                'Show default doc
                drowCtlR = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drowCtlR.Item("URL"))
                drowCtlR = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' Delete reloads the controls but leaves ClrKeyFlds and ClrNonKeyFlds as the previous action
    ''' set them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnDeleteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "p2 series" '*** BUSINESS LAYER TASK ***
    'To describe the basic tasks without accessing data


    Private Sub ProcCancelAction()
        ' Parent-frame controls are cleared only when this page is not running as a child page.
        Try
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The status-bar values stored through FnChangeColValues are emptied along with the
            ' visible panels, so a later refresh does not show them again.
            FnChangeColValues("evRecStatus", "")
            FnChangeColValues("evRecModifiedStatus", "")
            FnChangeColValues("evModifiedBy", "")
            FnChangeColValues("evModifiedDate", "")

            Xml2.Visible = False

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Drops any parent toolbar action stored for this screen.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ' Restores the default task group. ProcRegStartOMTask is called with IsFromPB True, so
            ' the script goes under the "DefaultOMTask" key.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If

            FnChangeColValues("evTaskName", "")

            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Each flag set by the last action decides which field group is cleared. Focus goes to the
    ''' first control only when no "focus" script is registered yet, so a focus set earlier in the
    ''' request is kept.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()

            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If

            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When the record is flagged as modified ("Y"), "D|Y:" is added after the action code. For
    ''' example, "E" with an existing "X" gives "E#D|Y:X".
    ''' </summary>
    Private Sub ProcEditAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Sub
            End If
            FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds()
            FnEnableBtnCtls()
        Catch
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' Key values are kept while non-key controls are cleared before reloading, and ClrNonKeyFlds
    ''' stays on so a later clear empties only the non-key fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Sub
            End If
            If IsChildPage = False Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds()
            FnEnableBtnCtls()
        Catch
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' On failure DoLdCMenu is set to "N" and the page stays where it is.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        'Data loaded from DB
        Dim screenID As String
        Dim moduleID As String
        Dim ScrMptVal As String
        Dim AcrVal As String
        Try
            moduleID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) 'module id
            screenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) 'screen id
            ScrMptVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3) 'menu path
            AcrVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) 'menu axn
            Dim objRetVal As Object
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Both stores must complete before the redirect, because the opened page reads them
            ' from Session under the same screen-id keys.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Passing False to Redirect does not end the response at once, so no abort
                ' exception reaches the Catch. Child pages get "&CHILD=YES" appended.
                Response.Redirect(StrOpenPageName & "?ACR=" & AcrVal & "&MID=" & moduleID & "&SCR=" & screenID & "&MPT=" & ScrMptVal & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & AcrVal & "&MID=" & moduleID & "&SCR=" & screenID & "&MPT=" & ScrMptVal, False)
            End If

        Catch
            Throw
        End Try

    End Sub
    Private Sub ProcViewPgOpenAction()
        Try


            ' The action code is set to "V" first, so the toolbar hint prefix below becomes "V#".
            ToolTxt.Value = "V"


            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls()
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A ScrType already stored in ViewState takes precedence. Otherwise the type is "Y" when the
    ''' page has a child page and "N" when it does not. The same trimmed value goes to HdnScrType
    ''' and to both toolbar calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            'Emulate the java script prebuild activity which passed
            'PAGSTA communicated to switch on/off the browse images

            Dim strScrTyp As String
            Dim strRunTmTBScript As String

            If ViewState("ScrType") <> Nothing Then
                strScrTyp = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                strScrTyp = "Y"
            Else
                strScrTyp = "N"
            End If
            HdnScrType.Value = Trim(strScrTyp)
            strRunTmTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');</SCRIPT>"
            Page.RegisterStartupScript("ChangeToPreTBAction", strRunTmTBScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The control id is inserted directly into single-quoted script, so it must be a plain element
    ''' id. The client focuses the control only when it is not disabled.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try

            Dim StrFocusScript As String = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            ' Later registrations under the "focus" key in the same request are ignored, so the
            ' first focus requested wins.
            Page.RegisterStartupScript("focus", StrFocusScript)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' strTaskGroup is emitted as the script body without change. The two keys let the default task
    ''' and a normal task both be registered on one response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Try
            Dim strStartupScript As String
            strStartupScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                Page.RegisterStartupScript("OMTask", strStartupScript)
            Else
                Page.RegisterStartupScript("DefaultOMTask", strStartupScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven control-behaviour columns in every TBLOMTASK row and keeps the rows
    ''' themselves. The parameter hides the page-level dsFlds inside this method.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCount As Integer
            For intCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCount)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With

            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region
#Region "User Procs"
    ''' <summary>
    ''' Copies each view row's Value into the PageCtlCaption of the matching DETAIL/Table node. Rows
    ''' without a matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim i As Integer
            Dim xmlCaptnNodes As XmlNodeList
            Dim ChldnodeSlctd As Xml.XmlNode
            Dim xNodTag As String
            For i = 0 To DView.Count - 1
                ' Mid skips the prefix plus one separator character. For example, prefix "AB" and
                ' Name "AB_txtAcct" give Mid(name, 4), which is "txtAcct".
                xNodTag = "DETAIL/Table[PageCtlName='" & Mid(CType(DView(i).Item("Name"), String), StrPrefix.Length + 2) & "']/" & "PageCtlName"
                ChldnodeSlctd = xmlDoc.SelectSingleNode(xNodTag)
                If Not IsNothing(ChldnodeSlctd) Then
                    xmlCaptnNodes = ChldnodeSlctd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodes.Count > 0 Then
                        xmlCaptnNodes.Item(0).InnerText = DView(i)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            StrReportPath = System.Web.HttpUtility.JavaScriptStringEncode(StrReportPath)

            ' Because the window name is fixed as "OpenReport", each report is opened in that same
            ' named window.
            Dim StrScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            Page.RegisterStartupScript("OpenReport", StrScript)

        Catch
            Throw
        End Try
    End Sub
#End Region


End Class
