' Handles a single toolbar action letter for the refinance master page: it writes an optional
' audit entry, then either hands the action off to the add page or runs this page's own handler
' for that letter. The deciding state is the operation tag read through
' FnRtnColValue("evOprtnTag"). When that tag is "V", most letters record themselves in Session
' under the screen ID plus "CALLED", save state through AsgnEntColintoStorage and
' AsgnDsfldsintoSession, and redirect to StrAddPageName. Otherwise the matching Proc routine runs
' on this page. The four query-string values come by position from the hidden field
' HdnPageQryStrVal, and the two save calls run again after the Select unless a branch exits early.
Imports System.Web.UI
Imports WELNONO.WELNONODAL
Imports WELNONO.WELNONOCLS
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTClient
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTControls
Imports WELNONOFRW.FRW.TTWebParams
Imports WELNONOFRW.FRW.TTAppln
Imports WELNONOFRW.FRW.WebControls
Imports WELNONOFRW.FRW.DB
Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Action is one letter matched by the Select below; a letter with no matching case only
    ''' reaches the two save calls at the end. When blnFrmShowMsg is True, every branch skips its
    ''' audit call and otherwise runs exactly as it would with False.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            Dim strMID As String
            Dim strScrID As String
            Dim strMPTID As String
            Dim ACR As String


            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If


            ' Keeps the last character of the tag as it was before this call, because Print and
            ' the non-"V" Execute branch write it back after their handler; for example, with tag
            ' "M" a Print sets "P", prints, then restores "M".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)


            ' Positions 1 to 4 of the hidden field value give MID, SCR, MPT and ACR, which are
            ' copied unchanged into every redirect URL built below.
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPTID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Every case starts with the same audit call, guarded by blnFrmShowMsg, so the audit
            ' is written before any tag change, save or redirect.
            Select Case Action
                Case "F"
                    'Draft
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' With tag "V" the action is not run on this page; the letter is left in
                    ' Session, state is saved and the browser is sent to StrAddPageName with the
                    ' same query values.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' Session.Add overwrites an existing item of the same name, so for screen
                        ' ID "S1" the key "S1CALLED" holds only the latest forwarded letter, here
                        ' "F".
                        Session.Add(strScrID & "CALLED", "F")

                        FnChangeColValues("evOprtnTag", Action, False)

                        ' Saving happens after the tag has been changed to the new letter and
                        ' before the redirect is issued.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' The False argument lets the request keep running instead of ending
                            ' here, so control falls through to the save calls after the Select; a
                            ' child page adds CHILD=YES, giving for example
                            ' ...?ACR=a&MID=m&SCR=s&MPT=p&CHILD=YES.
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        ' Draft is one of only two letters, with Confirm, that pass True as the
                        ' third argument to FnChangeColValues; the rest pass False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View ignores the current tag and never redirects; it always sets the tag to "V"
                ' and runs ProcMainPgOpenAction.
                Case "V"
                    'View Request
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D"
                    'Delete
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        ' Outside "V", Delete, Add, Modify, Approval, Reject, History, GetDraft,
                        ' GetUnauthorised and Execute share one shape: set the tag to their own
                        ' letter with False, then call their handler here.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()

                    End If

                Case "N"
                    'Add record
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                Case "M"
                    'Modify 
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel is the only letter whose path depends on IsChildPage beyond the CHILD=YES
                ' parameter.
                Case "Z"
                    'Cancel
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    ' With tag "V", Cancel stores "Z", changes the tag and saves state, but only a
                    ' non-child page redirects from this block.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' The early exit after this redirect means the trailing save calls do not
                        ' run a second time, unlike the other redirecting letters.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                            Exit Function
                        End If
                    End If
                    ' Any child page, whether or not the tag was "V", ends in ProcBtnUp, sets
                    ' Session("BtnTriggered") to "BtnUp" and exits, so ProcCancelAction and the
                    ' trailing saves never run for it; a child page with tag "M" therefore keeps
                    ' "M".
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Reached only on a non-child page whose tag was not "V".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                Case "C"
                    'Confirm/Incoming
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        ' Confirm passes True here as Draft does.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"
                    'Approval
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                Case "R"
                    'Reject
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                Case "L"
                    'Clear
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        ' Clear's non-"V" branch does not call FnChangeColValues, so the tag keeps
                        ' its prior value while ProcClearAction runs; tag "M" stays "M".
                        ProcClearAction()
                    End If


                ' Print, like View, has no "V" test and never redirects; it always runs
                ' ProcPrintAction on this page.
                Case "P"
                    'Print
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restores the tag saved in ViewState("PreTBAction") before this call, so
                    ' after a Print the page is back in the operation it was in.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                Case "H"
                    'History 
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft and GetUnauthorised follow the common redirect-or-handle pattern with
                ' their own letters "G" and "U".
                Case "G"
                    'GetDraft
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    'GetUnauthorised
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute is the only redirecting letter that also restores the earlier tag, and
                ' it does so only in its non-"V" branch.
                Case "E"
                    'Execute
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action, False)

                        ' In the "V" branch the tag is left as "E" when these saves run and the
                        ' redirect is issued.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & strMID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Puts back the tag read before this call; for example, tag "A" becomes
                        ' "E" while ProcExecuteAction runs, then "A" again.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If
            End Select

            ' Runs after every case that did not use Exit Function: redirecting branches save a
            ' second time, and handler branches save whatever state their Proc routine left.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see the same failure; nothing is logged or undone here.
            Throw

        End Try

    End Function

End Class
