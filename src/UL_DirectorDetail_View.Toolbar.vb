' Dispatches a toolbar action code for the director detail page: each code writes an audit entry,
' updates the "evOprtnTag" operation tag and then either hands off to the add page or runs the
' matching Proc action method on this page. The current tag decides the path. When it is "V", the
' action is recorded in Session under the screen value plus "CALLED", page data is persisted and
' the browser is redirected with the four values kept in HdnPageQryStrVal. Otherwise the tag is
' switched and the page's own handler runs. After the Select, entity and dataset fields are
' written back to storage and session, except where a branch exits early.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports System.Web.Services


Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page


#Region "User Defined Functions/Methods"

    ''' <summary>
    ''' Action is a single-letter code, and blnFrmShowMsg set to True skips the audit entry in every
    ''' branch. The function declares no return type and never assigns a result, so callers receive
    ''' Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try


            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Keeps the last character of the tag as it stood before this action, so the "E"
            ' branch can restore it after running; e.g. a tag of "M" is saved as "M".
            ViewState.Add("PreTBAction", Right(FnRtnColValue("evOprtnTag"), 1))


            ' The hidden field holds the page's query values by position: 1 is reused as MID, 2 as
            ' SCR, 3 as MPT and 4 as ACR when the add-page URL is rebuilt.
            Dim MidVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim MptVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim AcrVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An Action that matches no case writes no audit and changes no tag, but still reaches
            ' the persistence calls after the Select.
            Select Case Action
                Case "F" 'Draft
                    If blnFrmShowMsg = False Then

                        ' Position 1 of the hidden field, the same value as MidVal, is sent as the
                        ' audited screen id, with today's date formatted by Global_asax.DateFormat
                        ' and the label "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft") 'Add in 2nd Step

                    End If

                    ' The full tag is compared here, whereas the saved PreTBAction uses only its
                    ' last character; the redirect path is taken only when the whole tag is
                    ' exactly "V".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is built from the screen value, e.g. SCR "DIR01" gives
                        ' "DIR01CALLED" = "F", so the add page can tell which toolbar action sent
                        ' the user there.
                        Session.Add(ScrVal & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag is changed before these persistence calls so the stored state
                        ' already carries the new action when the add page loads.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' carries on to the persistence calls after the Select before the
                            ' redirect takes effect.
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else

                        ' Draft, like Confirm, passes True as a third argument to
                        ' FnChangeColValues, which no other branch does.
                        FnChangeColValues("evOprtnTag", Action, True)


                        Me.ProcDraftAction()


                    End If

                ' View has no redirect path: it always sets the tag to "V" and reopens the main
                ' page through ProcMainPgOpenAction.
                Case "V"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View") 'Add in 2nd Step

                    End If
                    FnChangeColValues("evOprtnTag", Action)

                    Me.ProcMainPgOpenAction()

                ' Remove follows the same pattern as Draft: a redirect from view mode, otherwise
                ' the tag is set and ProcDeleteAction runs on this page.
                Case "D" 'Remove 

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(ScrVal & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        Me.ProcDeleteAction()

                    End If

                ' Add redirects from view mode with "N" as the CALLED marker; in any other mode
                ' ProcAddAction runs here.
                Case "N"
                    If blnFrmShowMsg = False Then


                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Me.ProcAddAction()

                    End If

                ' Modify uses the same view-mode handoff, with ProcEditAction as the in-page
                ' handler.
                Case "M"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        Me.ProcEditAction()

                    End If


                ' Cancel is the only branch that exits the function early, so in those paths the
                ' final storage and session calls are skipped.
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel") 'Add in 2nd Step

                    End If

                    ' From view mode the tag becomes "Z" and is persisted here. A top-level page
                    ' then redirects, while a child page falls through to the child handling
                    ' below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Unlike the other branches, no CHILD=YES redirect is made here; child
                        ' pages are handled by ProcBtnUp instead.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                            ' Leaving here means the redirect is the last step for a top-level
                            ' page cancelled from view mode.
                            Exit Function
                        End If
                    End If
                    ' On a child page, cancelling never reaches ProcCancelAction and never changes
                    ' the tag outside view mode; it calls ProcBtnUp and flags the button in
                    ' Session.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' Set after ProcBtnUp so the session marks "BtnUp" as the button that was
                        ' triggered.
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else

                        FnChangeColValues("evOprtnTag", Action)


                        Me.ProcCancelAction()

                    End If

                ' Confirm Authorisation redirects from view mode; otherwise it sets the tag with
                ' the extra True argument and calls ProcConfirmAction.
                Case "C" 'Confirm Authorisation

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm") 'Add in 2nd Step

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Me.ProcConfirmAction()
                    End If
                ' Authorise is audited under the label "Approval", not "Authorise", and runs
                ' ProcApprovalAction outside view mode.
                Case "A" 'Authorise 

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        Me.ProcApprovalAction()

                    End If


                ' Reject follows the shared pattern, with "R" as the CALLED marker and
                ' ProcRejectAction as the in-page handler.
                Case "R" 'Reject

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        Me.ProcRejectAction()

                    End If

                ' Clear is audited as "Clear" and redirects from view mode like the other actions.
                Case "L" 'Clear 

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear") 'Add in 2nd Step

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else

                        ' Outside view mode Clear leaves the tag unchanged, so the page keeps its
                        ' current operation while ProcClearAction runs.
                        Me.ProcClearAction()

                    End If

                ' Print only audits and sets the tag to "P"; no handler is called and no redirect
                ' is made from this method.
                Case "P" 'Print

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print") 'Add in 2nd Step

                    End If
                    FnChangeColValues("evOprtnTag", Action)

                ' History redirects from view mode with "H"; otherwise ProcGetHistoryAction runs
                ' with the tag set to "H".
                Case "H" 'History

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Me.ProcGetHistoryAction()

                    End If

                ' GetDraft uses "G" as both the tag and the CALLED marker, and runs
                ' ProcGetDraftAction outside view mode.
                Case "G" 'GetDraft

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Me.ProcGetDraftAction()


                    End If

                ' GetUnauthorised is audited under that name and calls ProcGetUnauthorised when
                ' the page is not in view mode.
                Case "U" 'GetUnauthorised

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)

                        Me.ProcGetUnauthorised()


                    End If

                ' Execute is the only branch that puts the previous tag back after its handler
                ' runs.
                Case "E" 'Execute

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute") 'Add in 2nd Step

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrVal & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AcrVal & "&MID=" & MidVal & "&SCR=" & ScrVal & "&MPT=" & MptVal, False)
                        End If
                    Else

                        ' The tag is "E" only while ProcExecuteAction runs, so the handler sees
                        ' the execute operation.
                        FnChangeColValues("evOprtnTag", Action)

                        Me.ProcExecuteAction()
                        ' Restores the tag saved at the start, e.g. "M" becomes "E" for the call
                        ' and then "M" again, so the page returns to the operation it was in.
                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"))
                    End If

            End Select

            ' Runs for every path that does not exit early, including the redirect paths, so the
            ' tag and field values set above are persisted for the next request.
            Me.AsgnEntColintoStorage()
            Me.AsgnDsfldsintoSession()


        Catch

            ' Rethrows the original exception unchanged, so callers see the same error and stack
            ' trace as if there were no Try block.
            Throw

        End Try

    End Function
#End Region

End Class
