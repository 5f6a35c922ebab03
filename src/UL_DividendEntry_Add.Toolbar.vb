' Toolbar dispatcher for the dividend entry page: FnToolbarActions takes a one-letter action code,
' writes a screen audit record unless told not to, then either hands off to the page named by
' StrAddPageName or runs the matching Proc...Action handler on the current request. Which path it
' takes depends on the stored operation tag evOprtnTag. When the tag is "V", the action is
' recorded in Session, the tag is changed, entity columns and dataset fields are saved, and the
' browser is redirected with the query values rebuilt from HdnPageQryStrVal. Otherwise the tag is
' changed in place and the handler runs directly. Storage and session are saved again after the
' Select, so changes made by the handlers are kept.
Imports WELNONOFRW.FRW.TTAuditTrail
Imports OM_CustInfo
Imports DAL_CustInfo
Imports TTDateWeb
Imports TTtext
Imports System.Drawing


Partial Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page


#Region "Page_Methods"


#Region "FnToolbarActions"

    '----------------------------------------------------------------
    'Procedure	:	FnToolbarActions
    'Purpose	:	To audit , call and change mode .
    'Parameters	:	Action
    '----------------------------------------------------------------

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' The function has no declared return type, so it returns Object, and every path hands
        ' back Nothing. Callers get nothing from the result and see failures only as exceptions.
        Try

            ' These hold parts 1 to 4 of HdnPageQryStrVal and are written back into the redirect
            ' query string as MID = part 1, SCR = part 2, MPT = part 3 and ACR = part 4. Keep that
            ' mapping if the hidden value's layout changes.
            Dim StrMId As String
            Dim StrScrId As String
            Dim StrAcr As String
            Dim StrMPT As String

            ' The last character of the current tag is saved before any branch changes it. The "P"
            ' branch, and the in-place "E" branch, restore the tag from this value after their
            ' handler runs. For example, a tag of "V" is saved as "V" and comes back after
            ' printing.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' StrScrId (part 2) also builds the Session key "<screen id>CALLED" in every
            ' redirecting branch. A wrong position here would send the hand-off flag to another
            ' screen's key.
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Codes and the audit labels they write: F Draft, V View, D Delete, N Add, M Modify, Z
            ' Cancel, C Confirm, A Approval, R Reject, L Clear, P Print, H History, G GetDraft, U
            ' GetUnauthorised, E Execute. Any other code matches no Case. Only the PreTBAction
            ' save and the final storage calls then run.
            Select Case Action

                Case "F"

                    ' Passing blnFrmShowMsg as True skips only the audit insert; the action itself
                    ' still runs. The audit is written before any redirect or handler, so it is
                    ' recorded even if the handler later throws.
                    If Not blnFrmShowMsg = True Then

                        ' The audit record carries the session's UNQID, the user id, part 1 of the
                        ' hidden query value, today's date formatted with Global_asax.DateFormat,
                        ' and the action label.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    End If
                    ' A tag of "V" sends the action to the page in StrAddPageName instead of
                    ' running the draft handler here. Every branch except V and P repeats this
                    ' same test.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' HttpSessionState.Add overwrites an existing key. A later action replaces
                        ' the earlier letter, so with screen id "123" the key "123CALLED" holds
                        ' only the latest code.
                        Session.Add(StrScrId & "CALLED", "F")


                        ' The tag is changed before the save calls below, so the stored state
                        ' carries the new action code, not "V".
                        FnChangeColValues("evOprtnTag", Action)

                        ' The entity columns and dataset fields are saved before the redirect so
                        ' the values are held in storage and session rather than only on this
                        ' page.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Child pages get "&CHILD=YES" appended; otherwise the query string is
                        ' identical. Redirect is called with endResponse False, so execution
                        ' continues past End Select and the save at the end runs again.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' This call passes True as the third argument, as the Confirm branch does.
                        ' The other branches omit it, or in Reject pass False.
                        FnChangeColValues("evOprtnTag", Action, True)

                        ProcDraftAction()
                    End If

                Case "V"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")

                    End If


                    ' View has no redirect test: it always sets the tag to "V" and runs the main
                    ' page open handler. That makes "V" the tag that sends later actions down the
                    ' redirect path.
                    FnChangeColValues("evOprtnTag", Action)

                    ProcMainPgOpenAction()

                Case "D"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        ProcDeleteAction()
                    End If

                Case "N"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        ProcAddAction()
                    End If

                Case "M"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        ProcEditAction()
                    End If

                Case "Z"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    End If
                    ' Cancel is the only branch with early exits. A non-child page with tag "V"
                    ' redirects and returns at once. A child page never redirects: it saves its
                    ' state if the tag was "V", then runs ProcBtnUp and returns.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Unlike the other branches, the Return right after this redirect skips
                        ' the final save, which has already been done just above.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                            Return Nothing
                        End If
                    End If
                    ' Reached by a child page whatever the tag, or by a non-child page whose tag
                    ' was not "V". Only the non-child case changes the tag and runs
                    ' ProcCancelAction.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        ' The marker is set after ProcBtnUp has run. The Return that follows skips
                        ' the final storage save, so anything ProcBtnUp changes is not saved by
                        ' this method.
                        Session("BtnTriggered") = "BtnUp"
                        Return Nothing
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        ProcCancelAction()
                    End If

                Case "C"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)

                        ProcConfirmAction()
                    End If

                Case "A"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' False is passed explicitly here as the third argument, while most
                        ' branches leave it out.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                Case "L"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' The in-place Clear path does not change the tag, unlike every other
                        ' in-place branch. The tag keeps its previous code, and the final save
                        ' stores it unchanged.
                        ProcClearAction()
                    End If

                Case "P"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")

                    End If

                    ' Print never redirects, even from "V". The tag is "P" only while
                    ' ProcPrintAction runs, then goes back to the saved character, so printing
                    ' does not leave the page in a new mode.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' If ProcPrintAction throws, this restore is skipped and the Catch rethrows
                    ' with the tag still set to "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    End If
                    ' History follows the same hand-off pattern. In the redirect path the tag is
                    ' set to "H" before the save, so the target page receives "H" as the stored
                    ' tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    End If
                    ' GetDraft uses the shared pattern: redirect with the "G" flag when the tag is
                    ' "V", otherwise change the tag and load the draft here.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        ProcGetDraftAction()
                    End If

                Case "U"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    End If
                    ' The GetUnauthorised hand-off stores "U" under the screen's CALLED key before
                    ' the redirect, just as the other redirecting branches do.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        ProcGetUnauthorised()
                    End If

                Case "E"

                    If Not blnFrmShowMsg = True Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")

                    End If
                    ' For Execute, only the in-place path restores the previous tag afterwards.
                    ' The redirect path leaves the tag at "E" in what it stores.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr + "&MID=" & StrMId + "&SCR=" & StrScrId + "&MPT=" & StrMPT + "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' This restores the tag the same way as Print does. The saved character
                        ' comes from the tag as it was before this call, not as the handler left
                        ' it.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select

            ' This runs after every branch except the early Returns in Cancel, including after
            ' redirects, because those do not end the response. Handler changes to the entity
            ' columns and dataset fields are saved here.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' The bare Throw rethrows the original exception with its stack intact. Nothing is
            ' rolled back, so the tag, the Session flag and the audit row may already have changed
            ' when a handler fails.
            Throw
        End Try
    End Function

#End Region

#End Region

End Class
