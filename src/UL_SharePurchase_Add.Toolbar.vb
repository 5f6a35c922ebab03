' Dispatches a toolbar action code for the share purchase page: it writes an audit entry, sets the
' page's "evOprtnTag" column to the requested code, and runs the matching Proc handler, or reopens
' the add page when the current tag is "V". It first saves the last character of the current tag
' in ViewState as "PreTBAction". It then reads the four query values carried in HdnPageQryStrVal,
' which each redirect puts back into the URL. For most codes the "V" branch records the requested
' code in session under the screen id plus "CALLED", persists entity and dataset state, and
' redirects. Unless a Z branch exits early, every path ends by persisting state again, so handlers
' see and leave the tag value set just before them.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.SqlClient
Imports TTUtils.CmnFunctions
Imports TTUtils.CommonUtils
Imports OM_CustInfo
Imports TTUtils
Imports TTUtils.CommonUtils.ConstVars
Imports CustInfoStrongTypeClass
Imports System.Web.Security.AntiXss
Imports CustInfoAppCustomization
Imports System.Web.Script.Serialization
Imports DAL_CustInfo
Imports WELNONOFRW
Imports CAL_CustInfo
Imports DAL_CustInfo.MyAuthenticationModule
Partial Class UL_SharePurchase_Add
    Inherits System.Web.UI.Page

#Region "Functions"

#Region "Toolbar"
    'The following function handles the toolbar actions.
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        ' The function has no As clause and never assigns a result, so callers always receive
        ' Nothing and act only on its side effects. Any exception from the handlers or the audit
        ' call is rethrown unchanged by the bare Throw below.
        Try

            ' These four hold positions 1 to 4 of the hidden query string value and are only used
            ' to rebuild the redirect URLs.
            Dim strMenuID As String
            Dim strACR As String
            Dim strScrID As String
            Dim strMPT As String

            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Only the last character of the tag is kept, for example "V" when the page is in view
            ' mode. The P and E cases write this value back after their handler runs, so the tag
            ' returns to the mode the page was in before.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The menu id at position 1 is read here for the URLs, and each audit call below reads
            ' position 1 again rather than using this variable.
            strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)


            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' A code with no matching Case runs no handler and writes no audit entry, but still
            ' reaches the two persistence calls after End Select.
            Select Case Action
                Case "F" '--------------------------------------------------

                    'For putting audit trail
                    If Not blnFrmShowMsg Then
                        ' The audit row gets the session's UNQID and evUsrId values, the menu id,
                        ' today's date formatted with Global_asax.DateFormat and the label
                        ' "Draft". When blnFrmShowMsg is True no row is written, and the same
                        ' holds in every case below.
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    'We are getting update of draft instead of new in case of V to D, so we are handling it here
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites an existing key, so only the most recent code per
                        ' screen id is kept. For example, screen id "S1" stores "F" under
                        ' "S1CALLED".
                        Session.Add(strScrID & "CALLED", "F")
                        ' The tag is set to the new code before storage is written, so the stored
                        ' state carries "F" into the redirected request.
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Child pages get "&CHILD=YES" appended. Otherwise the URL is identical,
                        ' for example "?ACR=a&MID=10&SCR=S1&MPT=m&SCRTYP=" followed by StrScrType.
                        ' Passing False to Redirect does not end the response, so execution
                        ' continues past End Select and persists state a second time.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' F is one of two codes, with C, that pass True as the third argument
                        ' here. All other codes pass False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View has no redirect branch: whatever the current tag, it becomes "V" and the
                ' main page open handler runs.
                Case "V" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete follows the same pattern as Draft. From view mode it stores "D" and
                ' redirects. Otherwise it sets the tag and calls ProcDeleteAction directly.
                Case "D" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Add also redirects when coming from view mode; only a page already out of view
                ' mode runs ProcAddAction in this request.
                Case "N" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Modify uses the same two branches, ending in ProcEditAction when the tag is not
                ' "V".
                Case "M" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other codes: the redirect and Exit Function apply only
                ' to non-child pages. A child page in view mode stores its state and then
                ' continues into the child handling below.
                Case "Z"  '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    'In case of mandatory screen and child screen hitting back button from URL cancel button not firing so following logic needs to added for handling of those senarios
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Exit Function leaves inside the Try, so the persistence calls after End
                        ' Select are skipped on this path. State was already written just above.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' Any child page, whatever its tag, returns through ProcBtnUp and marks
                    ' "BtnTriggered" as "BtnUp" in session. It exits before the tag change,
                    ' ProcCancelAction and the final persistence calls.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' Only non-child pages that were not in view mode reach the normal cancel
                    ' handler.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcCancelAction()


                ' Confirm redirects from view mode. Otherwise it sets the tag with True as the
                ' third argument, like Draft, before ProcConfirmAction.
                Case "C" '-------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    'Adding call in session on view mode
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approval follows the common pattern: redirect from view mode, else set the tag
                ' and call ProcApprovalAction.
                Case "A" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                ' Reject follows the same pattern, ending in ProcRejectAction outside view mode.
                Case "R" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                ' Clear is audited with the label "Clear".
                Case "L" '-------------------------------------------------
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is not changed on this branch, so ProcClearAction runs with the
                        ' tag from before the click, for example "M" while modifying.
                        ProcClearAction()
                    End If


                ' Print never redirects, even from view mode. The tag is switched to "P" only for
                ' the duration of ProcPrintAction.
                Case "P" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restores the code saved in ViewState. For example, a page in "M" mode prints
                    ' under "P" and is back in "M" before state is persisted below.
                    FnChangeColValues("evOprtnTag", CStr(Me.ViewState.Item("PreTBAction")), False)

                ' History redirects from view mode. Otherwise it sets the tag to "H" and calls
                ' ProcGetHistoryAction.
                Case "H" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                ' Get Draft follows the common pattern, with the audit label "GetDraft".
                Case "G" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                ' Get Unauthorised follows the common pattern, with the audit label
                ' "GetUnauthorised".
                Case "U" '--------------------------------------------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute redirects from view mode. Otherwise it behaves like Print, running under
                ' "E" and then restoring the earlier tag.
                Case "E" '--------------------------------------------------

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' The earlier tag is written back before the persistence calls below, so
                        ' "E" is not the tag that gets persisted.
                        FnChangeColValues("evOprtnTag", CStr(Me.ViewState.Item("PreTBAction")), False)
                    End If

            End Select

            ' Runs after every case that does not exit early, including the redirect branches,
            ' because those redirects do not end the response. Entity columns are stored first,
            ' then dataset fields go into session.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()


        Catch

            ' A bare Throw keeps the original stack trace. No state is persisted when a handler
            ' fails.
            Throw

        End Try

    End Function

#End Region

#End Region
End Class
