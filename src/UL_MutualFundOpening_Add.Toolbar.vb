' Runs one toolbar action for this page, chosen by a one-letter code. It writes an audit row
' unless blnFrmShowMsg is True. Then, if the page's "evOprtnTag" value is exactly "V", it records
' the code in Session, saves page state and redirects to StrAddPageName. Otherwise it sets the tag
' and calls the matching Proc routine on this page. The branches share four pieces of state: the
' tag, ViewState("PreTBAction"), Session keys prefixed with the screen code, and the hidden field
' HdnPageQryStrVal. Most paths end by calling AsgnEntColintoStorage and then
' AsgnDsfldsintoSession.
Imports System
Imports System.Web.Mail
Imports TTDepDropDown
Imports Microsoft.VisualBasic

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

#Region "Tool Bar Actions Function"
    ''' <summary>
    ''' Action is compared as a whole string, so only the exact single letters handled below do
    ''' anything. blnFrmShowMsg only switches off the audit call; with True or False each branch
    ''' takes the same path.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Keeps the last character of the tag as it was before this call, for example "V" in
            ' view mode. Print and the in-page Execute path read it back to restore the tag after
            ' they run, so this line must stay ahead of every FnChangeColValues call below.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden field become MID, SCR, MPT and ACR in every redirect
            ' URL below. StrMPageScr also prefixes the Session key that records which action
            ' started the hand-off.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrMPageScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each case follows one pattern: an optional audit row, then a split on whether the
            ' tag equals "V". A code that matches no case does nothing here and falls through to
            ' the two save calls after the Select.
            Select Case Action
                Case "F" 'Save as Draft
                    If blnFrmShowMsg = False Then
                        ' Every audit row uses position 1 of the hidden field, the same value as
                        ' StrMenuId. It is stamped with today's date in
                        ' Global_asax.DateFormat, with no time part.
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not run on this page. The tag is switched, entry
                    ' columns and dataset fields are saved, and the browser is sent to
                    ' StrAddPageName. Redirect with False does not end the response, so execution
                    ' carries on past the Select and both save calls run a second time.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces any earlier value under the same key, so each
                        ' screen holds only the latest action code, here "F".
                        Session.Add(StrMPageScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' The two URLs differ only by a trailing CHILD=YES. For example, with
                        ' StrMenuId "10" on a child page, the URL carries MID=10 and ends with
                        ' &CHILD=YES; on a top-level page it ends with the SCRTYP value.
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument of FnChangeColValues. Every other tag change uses the
                        ' two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If

                Case "V" 'View
                    ' View has no redirect path. Whatever the current tag, it is set to "V" and
                    ' ProcMainPgOpenAction runs on this page, and this is the tag value every
                    ' other branch tests for.
                    If blnFrmShowMsg = False Then
                        ' The last argument names the action in the audit row, so each case passes
                        ' its own label. View is audited the same way as the other actions.
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()

                Case "D" 'Delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' This is the same hand-off as Draft, with "D" stored in Session. Outside view
                    ' mode the tag is set to "D" before ProcDeleteAction is called.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrMPageScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If

                Case "N" 'Add
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add follows the same split. On the in-page path the tag becomes "N" before
                    ' ProcAddAction is called, in the same set-then-call order used by every
                    ' in-page branch except Clear.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If

                Case "M" 'Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify stores "M" for the add page when leaving view mode. Otherwise it sets
                    ' the tag and calls ProcEditAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If

                ' Cancel is the only case that can leave the function early, and it treats child
                ' and top-level pages differently.
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A top-level page in view mode redirects and exits at once, so the final
                        ' save calls do not repeat. On a child page in view mode, "Z" is stored
                        ' and state saved, but no redirect is issued; control drops to the child
                        ' handling below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' Every child-page cancel, in or out of view mode, runs ProcBtnUp, sets
                    ' Session("BtnTriggered") to "BtnUp" and exits before the final save calls.
                    ' The tag becomes "Z" only if the view-mode block above already set it.
                    If IsChildPage = True Then
                        Call ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a top-level page outside view mode reaches ProcCancelAction, with
                        ' the tag set to "Z" first.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If


                Case "C" 'Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm redirects from view mode like the others. Its in-page path shares
                    ' Draft's three-argument tag change before ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If

                Case "A" 'Approval
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval stores "A" and hands off from view mode; otherwise
                    ' ProcApprovalAction runs after the tag is set.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If

                Case "R" 'Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject mirrors Approval, storing "R" and calling ProcRejectAction on the
                    ' in-page path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If

                Case "L" 'Clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear still redirects from view mode with "L" stored in Session.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' This is the only in-page branch that calls its routine without first
                        ' setting the tag to its own code. After ProcClearAction the tag keeps
                        ' whatever value it had, unless that routine changes it.
                        Call ProcClearAction()
                    End If

                Case "P" 'Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print always runs in place, even in view mode. For example, tag "V" gives
                    ' PreTBAction "V"; the tag becomes "P" for ProcPrintAction and is then set
                    ' back to "V", so the next button press still finds view mode.
                    FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    ' PreTBAction was written at the start of this same call, so the restored
                    ' value is the tag's last character from before the switch to "P".
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")))

                Case "H" ' History
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History stores "H" and hands off from view mode; otherwise
                    ' ProcGetHistoryAction runs with the tag set to "H".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If

                Case "G" 'GetDraft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' GetDraft follows the same split, calling ProcGetDraftAction on the in-page
                    ' path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If

                Case "U" 'GetUnauthorised
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised stores "U" when leaving view mode; otherwise
                    ' ProcGetUnauthorised runs after the tag change.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If

                Case "E" 'Execute
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute restores the earlier tag only on its in-page path. The view-mode
                    ' path leaves the tag as "E" when it redirects.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrMPageScr & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrMPageScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        ' The tag is set back to the value saved at the start, as with Print. For
                        ' example, "M" before the call returns to "M" after ProcExecuteAction.
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")))
                    End If


            End Select

            ' Runs after every branch that does not exit early, including unknown codes and the
            ' redirect paths. It saves entry columns first and dataset fields second. Cancel on a
            ' child page and view-mode Cancel on a top-level page skip it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' A bare Throw rethrows the caught exception with its original stack, so failures in
            ' any Proc routine, audit call or redirect reach the caller unchanged. The final save
            ' calls do not run in that case.
            Throw
        End Try

    End Function
#End Region

End Class
