' Code-behind for the claim page that turns a one-letter toolbar action code into audit logging, a
' change of the page's operation mode and a call to the matching handler. The mode is read and
' written through FnRtnColValue and FnChangeColValues under the column "evOprtnTag", and the page
' context comes from four segments of the hidden field HdnPageQryStrVal. When the page is still in
' view mode ("V"), most actions do not run locally: they store the requested code in Session under
' the screen key, persist page state and redirect to StrAddPageName. Otherwise the action's Proc
' handler runs on this page. Page state is then pushed to storage and session again before
' returning.
Imports OMResHelper
Imports CustInfo
Imports OM_CustInfo
Imports DAL_CustInfo
Imports TTDataAccess
Imports WELNONOFRW.FRW.TTAudTrl
Partial Public Class UL_Claim
    Inherits System.Web.UI.Page

#Region "Toolbar action"
    ''' <summary>
    ''' Dispatches one toolbar action by its code; blnFrmShowMsg set to True skips the audit insert,
    ''' so a re-dispatch of the same action is not logged twice. Any exception from the helpers or
    ''' handlers propagates to the caller.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMID As String
            Dim currentPageLevel As String
            Dim strScr As String
            Dim strMPT As String
            Dim strACR As String
            ' Keeps the last character of the current mode so Print and Execute can put the mode
            ' back after their handlers run, e.g. mode "V" is saved as "V", set to "P" for
            ' printing, then restored to "V".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Segments 1 to 4 of the hidden value are MID, SCR, MPT and ACR, and they are passed
            ' on unchanged in every redirect query string below; segment 1 is also read again as
            ' the screen id in each audit call.
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            currentPageLevel = Action
            ' Codes not listed here match no case, so nothing is audited or run and only the final
            ' persistence after End Select takes place.
            Select Case currentPageLevel
                Case "F" 'Draft
                    ' Each audit call logs the session id, the user, the screen id and today's
                    ' date, with the time part dropped by Now.Date and formatted with
                    ' Global_asax.DateFormat, under the action's label.
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is handed to the add page instead of being processed
                    ' here; this branch shape repeats for every case except View and Print.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen code plus "CALLED", e.g. SCR "CLM" gives
                        ' "CLMCALLED" = "F", and this is how the target page learns which action
                        ' was requested.
                        Session.Add(strScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Mode and field values are persisted before the redirect, because the
                        ' target page reads them from storage and session rather than from this
                        ' page's controls.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' With endResponse False the request is not ended, so execution
                            ' continues past End Select and the storage and session assignments
                            ' run a second time. E.g. segments "M1","CLM","P","R" give
                            ' "?ACR=R&MID=M1&SCR=CLM&MPT=P&CHILD=YES".
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument when changing the mode outside view mode.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects: it always sets the mode to "V" and reopens the main page
                ' through ProcMainPgOpenAction.
                Case "V" 'View
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D" 'Delete
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete uses the same view-mode hand-off; otherwise it switches the mode to
                    ' "D" and deletes on this page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N" 'Add
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add records "N" for the target page when started from view mode, and runs
                    ' ProcAddAction locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M" 'Modify
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify records "M" for the target page when started from view mode, and runs
                    ' ProcEditAction locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other cases, because child pages never redirect and
                ' return to their parent instead.
                Case "Z" 'Cancel
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Only a non-child page redirects here, and Exit Function then skips the
                        ' final persistence, which was already done just above.
                        If IsChildPage <> True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                            Exit Function
                        End If
                    End If
                    ' A child page reaches this point both from view mode and from any other mode,
                    ' so its mode is set to "Z" only when it came from view mode.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' The "BtnUp" flag in Session records that cancelling moved the user up
                        ' from a child page. Exit Function leaves the final storage and session
                        ' assignments unrun on this path.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page that was not in view mode switches to "Z" and runs
                        ' the normal cancel handler.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C" 'Confirm
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Confirm passes True as the third argument when changing the mode, the
                        ' same as Draft.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A" 'Approval
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval records "A" for the target page when started from view mode, and
                    ' runs ProcApprovalAction locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R" 'Reject
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject records "R" for the target page when started from view mode, and runs
                    ' ProcRejectAction locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L" ' Clear
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear hands off to the add page from view mode like the other actions.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Outside view mode Clear leaves the mode unchanged and only calls its
                        ' handler.
                        ProcClearAction()
                    End If
                ' Print has no view-mode hand-off and runs on this page whatever the current mode
                ' is.
                Case "P" 'Print
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the mode saved before the Select, so printing does not leave the
                    ' page in mode "P".
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H" 'History
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History records "H" for the target page when started from view mode, and
                    ' runs ProcGetHistoryAction locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G" 'GetDraft
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' GetDraft records "G" for the target page when started from view mode, and
                    ' runs ProcGetDraftAction locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U" 'GetUnauthorised
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised records "U" for the target page when started from view mode,
                    ' and runs ProcGetUnauthorised locally otherwise.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E" 'Execute
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' From view mode Execute redirects like the others; the mode restore below
                    ' applies only to the local branch, so after a hand-off the stored mode stays
                    ' "E".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Puts the pre-action mode back after executing, the same as Print does.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every case that did not exit early, so the mode and field values changed
            ' by the handlers are stored for the next request; after a redirect it repeats the
            ' assignments made before it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' The bare Throw rethrows with the original stack trace intact, so the Try block adds
            ' no handling of its own.
            Throw
        End Try
    End Function
#End Region

End Class
