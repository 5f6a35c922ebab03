' Handles this page's toolbar buttons. Each button is a one-letter action code. The method writes
' an audit entry unless the caller turns that off, then either leaves view mode or runs the
' matching operation. The current mode lives in the "evOprtnTag" column, which FnRtnColValue reads
' and FnChangeColValues writes. The last character of the previous mode is kept in ViewState
' "PreTBAction" so that print and execute can restore it. In mode "V", most actions set the new
' mode, save screen and dataset values, record the action in a per-screen session key and redirect
' to StrAddPageName; otherwise the action's Proc routine runs on this request.
Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page

#Region " Functions "

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Save the mode before any case changes it. Right(...,1) keeps only the last
            ' character, so a tag of "V" stores "V". Print and execute read this back to return to
            ' the earlier mode after their routine runs.
            ViewState.Item("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The hidden field holds the page's query values by position, 1 to 4. They are rebuilt
            ' into the ACR, MID, SCR and MPT query string used by every redirect below, so
            ' changing their order breaks each redirect. Position 1 also goes to every audit call.
            Dim strMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strSCR_ID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' A code that matches no Case writes no audit and changes no mode, and only the
            ' storage calls after End Select run.
            Select Case Action
                Case "F"
                    'Drafted (Add,Edit,Delete) Diplayed in History
                    If blnFrmShowMsg = False Then
                        ' Each case writes an audit row with the same fields: session unique id,
                        ' "Screen", session user id, the MID value, today's date formatted with
                        ' Global_asax.DateFormat, and an action label. Callers pass blnFrmShowMsg
                        ' True to skip it, for example when calling this method again after a
                        ' message.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' From view mode the action is not run here. Instead the page switches mode
                    ' and redirects, and the recorded session key tells the reloaded page which
                    ' action was requested.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key joins the screen id to "CALLED". For a screen id "S1" the entry
                        ' is "S1CALLED" = "F". Session.Add replaces any older value under that
                        ' key.
                        Session.Add(strSCR_ID & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' The entity columns and dataset fields are saved before the redirect so
                        ' the next request can rebuild the screen from storage and session.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' Child pages keep "&CHILD=YES" on the redirect so the reloaded page still
                        ' knows it is a child. Every other case repeats this branch with the same
                        ' parameters.
                        If IsChildPage Then
                            ' Passing False to Response.Redirect does not end the response, so
                            ' execution continues past End Select and the two storage calls run
                            ' again before the redirect is sent.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Draft and Confirm pass True as the third argument to FnChangeColValues
                        ' outside view mode; all other cases pass False. Keep this difference if
                        ' the cases are merged.
                        FnChangeColValues("evOprtnTag", Action, True)
                        'Call proc to exec dml insert function
                        ProcDraftAction()
                    End If
                ' View has no redirect branch. It always sets the mode to "V" and calls
                ' ProcMainPgOpenAction to set up the buttons for viewing, whatever the current
                ' mode is.
                Case "V"
                    'No DB Audit trial. returning the User Action B4 calling "GetDraft" when return back from another page or coming from View List or search
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    'Call proc to exec dml for view(set all btns)
                    ProcMainPgOpenAction()
                Case "D"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    'Deleted (of Edited,Deleted,Confirmed) Diplayed in History.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Outside view mode the mode becomes "D" before ProcDeleteAction runs, so
                        ' the routine and anything it calls see the delete mode.
                        FnChangeColValues("evOprtnTag", Action, False)
                        'Call proc to exec dml delete function.
                        ProcDeleteAction()
                    End If
                Case "N"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    'Add diplayed in History
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The mode is set to "N" first, so ProcAddAction runs with the add mode
                        ' already stored.
                        FnChangeColValues("evOprtnTag", Action, False)
                        'Call proc to exec dml insert function
                        ProcAddAction()
                    End If
                Case "M"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    'Modified (of Added,Edited,Copied) Displayed in History
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Modify follows the same order: set mode "M", then call ProcEditAction.
                        FnChangeColValues("evOprtnTag", Action, False)
                        'Call proc to exec dml modify function.
                        ProcEditAction()
                    End If
                Case "Z"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    'Canceled (of Add,Edit,Delete) diaplayed in History
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                            ' Exit Function here skips the storage calls at the end. They already
                            ' ran just above, before the redirect.
                            Exit Function
                        End If
                    End If
                    ' On a child page, cancel never calls ProcCancelAction. It calls ProcBtnUp,
                    ' marks "BtnUp" in the session as the triggered button, and returns before the
                    ' final storage calls, so screen values are saved only if the view-mode branch
                    ' above already saved them.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' On a normal page outside view mode, the mode is set to "Z" and
                        ' ProcCancelAction runs. The storage calls after End Select then save the
                        ' result.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If
                Case "C"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    'Confirmed (Add,Edit,Delete) displayed in History.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Confirm uses True for the third argument like Draft, then runs
                        ' ProcConfirmAction with mode "C" set.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    'Appoved (Add,Edit,Delete) displayed in History.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Approval sets mode "A" before ProcApprovalAction runs, and the final
                        ' storage calls save the outcome.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                Case "R"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    'Rejected (Add,Edit,Delete) dispalyed in History.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Reject sets mode "R" before ProcRejectAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                Case "L"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the other cases, but outside view mode
                    ' it leaves "evOprtnTag" as it is, so after ProcClearAction the screen keeps
                    ' its previous mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print never redirects and runs in any mode. It switches to "P" only for the
                ' length of ProcPrintAction.
                Case "P"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' The mode saved at the start is restored, so after printing the page is back
                    ' in the mode it had before, for example "M" if it was being modified.
                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)

                ' History follows the shared pattern: redirect from view mode, otherwise set "H"
                ' and call ProcGetHistoryAction.
                Case "H"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "History")
                    End If
                    'Fire this in other (copy,edit,view,confirm,approve,reject )modes
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                ' Get Draft sets "G" and calls ProcGetDraftAction when not in view mode. From view
                ' mode the request is passed to the reloaded page through the session key.
                Case "G"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    'Fire this in other (copy,edit,view,confirm,approve,reject )modes
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' Get Unauthorised follows the same pattern with code "U" and ProcGetUnauthorised.
                Case "U"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    'Fire this in other (copy,edit,view,confirm,approve,reject )modes
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects from view mode like the rest. Otherwise it briefly takes mode
                ' "E" and then returns to the earlier one.
                Case "E"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    'Execute (EA) that is generate for various (Add,Edit,Delete) amd display in History
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR_ID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR_ID & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' The saved previous mode is written back after ProcExecuteAction. The
                        ' view-mode branch above does not restore it, so after a redirect the mode
                        ' stays "E".
                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                    End If
            End Select
            'Call to asgn scrn vals to page hidden fld
            Call AsgnEntColintoStorage()
            ' These calls run for every action that does not leave the method early. They save the
            ' screen values again after the Proc routine has changed them, so the next postback or
            ' redirected page reads the current state.
            Call AsgnDsfldsintoSession()
        Catch ex As Exception
            ' The plain Throw sends the original exception and stack trace to the caller, so
            ' errors from the Proc routines, audit calls or redirects are handled above this
            ' method.
            Throw
        End Try
    End Function

#End Region

End Class
