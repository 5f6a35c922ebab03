' Dispatches a toolbar command for this page, passed as a one-letter action code, to the matching
' Proc handler. Each code first writes a screen audit entry unless blnFrmShowMsg is True. For most
' codes, when the current evOprtnTag is "V" the page records the requested code in Session and
' redirects to StrAddPageName with the MID, SCR, MPT and ACR values from HdnPageQryStrVal;
' otherwise it sets evOprtnTag to the code and runs the handler in place. The evOprtnTag column
' value, ViewState("PreTBAction") and the Session keys are the state shared with those handlers.
' After the Select, AsgnEntColintoStorage and AsgnDsfldsintoSession run unless a branch exits
' early.
#Region "Imports..."

Imports System.Web.UI.WebControls
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONO.DynPages
Imports WELNONOFRW.FRW

#End Region 'Imports..."

Partial Public Class UL_RefinanceClaimAcCrtn
    Inherits System.Web.UI.Page

#Region "FnToolbarActions..."

    ''' <summary>
    ''' To Hold Complete Action Button Logic
    ''' </summary>
    ''' <param name="Action">Action As string</param>
    ''' <param name="blnFrmShowMsg">Form Invoked For Showing Messages</param>
    ''' <returns></returns>
    ''' Version   -- Phase 2 Sprint 1

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)


        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Saves the last character of the operation tag as it stood before this action, so
            ' Print and Execute can put it back afterwards. For example, a tag of "V" stores "V".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The four values read from HdnPageQryStrVal are positions 1 to 4. They are sent on,
            ' unchanged, as the MID, SCR, MPT and ACR query-string parameters of every redirect
            ' below.
            Dim StrHdnMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrHdnSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrHdnMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim StrTbAction = Action

            ' A code that matches no Case does nothing here but still reaches the storage calls
            ' after End Select.
            Select Case StrTbAction
                Case "F"
                    ' Audit arguments are the session unique id, "Screen", the user id, the MID
                    ' value, today's date formatted with Global_asax.DateFormat, and a label for
                    ' the action. Passing blnFrmShowMsg = True skips the audit, here and in every
                    ' other Case.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    ' In view mode ("V") the action is not run on this request; it is handed off
                    ' to StrAddPageName through Session and a redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The Session key is the SCR value followed by "CALLED". For SCR "ABC" the
                        ' key is "ABCCALLED" and it holds "F". Session.Add on an existing key
                        ' replaces its value.
                        Session.Add(StrHdnSCR & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag is changed before the storage calls, so the redirected page
                        ' reads the new code rather than "V".
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Child pages add CHILD=YES to the query string; otherwise the two
                        ' redirect targets are identical.
                        If IsChildPage Then
                            ' Passing False to Response.Redirect does not end the response, so
                            ' execution goes on to the storage calls after End Select.
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        ' Draft, like Confirm, calls FnChangeColValues with a third argument of
                        ' True; the other actions use the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                Case "V" 'View and Modify
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")

                    ' View has no redirect branch. It always sets the tag to "V" and reopens the
                    ' main page through ProcMainPgOpenAction.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")


                    ' Delete follows the same pattern as Draft: in view mode it redirects with "D"
                    ' stored in Session; otherwise it runs ProcDeleteAction in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")

                    ' Add ("N") redirects from view mode and otherwise runs ProcAddAction with the
                    ' tag set to "N".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")

                    ' Modify ("M") redirects from view mode and otherwise runs ProcEditAction with
                    ' the tag set to "M".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                Case "Z"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    ' Cancel differs from the other codes. In view mode on a non-child page it
                    ' redirects and exits at once, skipping the storage calls after End Select.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' On a child page in view mode no redirect happens here. Control falls
                        ' through to the IsChildPage branch below, after the tag has already been
                        ' set to "Z".
                        If Not IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                            Exit Function
                        End If
                    End If
                    ' On any child page Cancel runs ProcBtnUp and marks Session("BtnTriggered") as
                    ' "BtnUp". It then exits before the final storage calls, so these are the last
                    ' state changes of the request.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only non-child pages reach ProcCancelAction, with the tag set to "Z".
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If


                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    ' Confirm redirects from view mode. Otherwise it sets the tag with the True
                    ' form also used by Draft and runs ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")

                    ' Approval ("A") follows the common pattern: redirect from view mode, or
                    ' ProcApprovalAction with the tag set to "A".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")

                    ' Reject ("R") follows the common pattern: redirect from view mode, or
                    ' ProcRejectAction with the tag set to "R".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")

                    ' Clear changes the tag to "L" only on the redirect path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        ' Here the tag is left as it was before the action, so ProcClearAction
                        ' sees the previous mode rather than "L".
                        ProcClearAction()
                    End If

                Case "P"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")

                    ' Print never redirects, even from view mode. The tag is "P" only while
                    ' ProcPrintAction runs.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the tag saved at the start of the method. For example, "M" becomes
                    ' "P" for printing and is then set back to "M", so the page stays in its
                    ' earlier mode.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    ' History ("H") redirects from view mode, or otherwise runs
                    ' ProcGetHistoryAction with the tag set to "H".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    ' Get Draft ("G") redirects from view mode, or otherwise runs
                    ' ProcGetDraftAction with the tag set to "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")


                    ' Get Unauthorised ("U") redirects from view mode, or otherwise runs
                    ' ProcGetUnauthorised with the tag set to "U".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")

                    ' Execute ("E") redirects from view mode like the other codes.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrHdnSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT & "&CHILD=YES"), False)
                        Else
                            Response.Redirect((StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrHdnMID & "&SCR=" & StrHdnSCR & "&MPT=" & StrHdnMPT), False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the previous tag is restored after ProcExecuteAction, so
                        ' Execute does not leave the page in "E" mode.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every Case that does not exit early, including the redirect paths,
            ' because those redirects do not end the response.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Rethrows the caught exception unchanged, keeping its original stack trace, so
            ' callers see the failure from whichever handler raised it.
            Throw
        End Try
    End Function

#End Region 'FnToolbarActions...

End Class
