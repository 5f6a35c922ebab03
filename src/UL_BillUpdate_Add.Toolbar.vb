' Runs the toolbar buttons for this bill-update page, where each button is a one-letter action
' code. For every code it writes an audit row, unless the call comes from a message flow, and then
' picks one of two paths. If the operation tag is exactly "V", most actions are not run here: the
' code is parked in Session under the screen id, entity and dataset state is stored, and the
' browser is sent to the add page with the query string rebuilt from a hidden field. Otherwise the
' tag is set to the action and the matching Proc routine runs. Entity and dataset state is stored
' again once the Select ends.
#Region "Imports"

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Security
Imports System.Web.UI.HtmlControls
Imports System.Type
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.HttpContext

#End Region

Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

#Region "Page toolbar Implementation"

    ''' <summary>
    ''' Action is a single letter matched in the Select below. When blnFrmShowMsg is True every
    ''' audit insert is skipped, but the same handlers still run, so a repeated call after a message
    ''' does not log the action twice.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            Dim MenuId As String
            Dim ScrId As String
            Dim MenuPath As String
            Dim AccRights As String

            Dim blnCntrlCllEvnt As Boolean
            'blnCntrlCllEvnt = True and blnFrmShowMsg = False represents that this call has been invoked from ValidateFuncKeys else False

            blnCntrlCllEvnt = Not (blnFrmShowMsg) And (Right(FnRtnColValue("evOprtnTag"), 1) = Action)
            If blnCntrlCllEvnt Then
                '###########################################################################################
                'Right(FnRtnColValue("evOprtnTag"), 1) -> to get the Operation button clicked from the Operation Tag string
                'Example: 
                'Rtun(Right(FnRtnColValue("evOprtnTag"), 1) -> Action = M(Modify Operation)
                'The Tag string contains MV
                'Right(FnRtnColValue("evOprtnTag"), 1) -> Action = V (View Operation)
                '###########################################################################################
            End If

            ' Keeps the last character of the current tag before any branch changes it. For
            ' example, a tag of "MV" stores "V". The P branch, and the E branch outside view mode,
            ' later put this value back as the tag.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)


            ' Positions 1 to 4 of the hidden field hold menu id, screen id, menu path and access
            ' rights. The redirects below send them back in a different order, as ACR, MID, SCR
            ' and MPT.
            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            AccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' The match is exact and case-sensitive. A letter not listed here writes no audit row
            ' and runs no handler. It still reaches the storage calls after End Select.
            Select Case Action

                ' Draft action. The audit call reads position 1 of the hidden field again, the
                ' same value as MenuId, and stamps today's date in the application's date format.
                Case Is = "F"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' The whole tag must equal "V" here, not just its last character. In view mode
                    ' the action is not run on this page. It is saved in Session under ScrId &
                    ' "CALLED", the entity and dataset fields are stored, and the browser is sent
                    ' to the add page.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' The key is built from ScrId, so each screen has its own
                        ' pending-action slot. Session.Add replaces an earlier value under the
                        ' same key.
                        Session.Add(ScrId & "CALLED", "F")
                        ' In view mode the tag is switched to the action before storage is
                        ' written, so the stored state already carries the new action when the add
                        ' page loads.
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            ' Passing False to Redirect does not end the request, so execution
                            ' goes on past End Select and the storage calls there run a second
                            ' time. The child version of the URL differs only by the trailing
                            ' CHILD=YES.
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' F and C are the only branches that pass True as the third argument to
                        ' FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()

                    End If


                ' View has no view-mode check and no redirect. The tag is always set to "V" and
                ' the main-page open routine runs on this page.
                Case Is = "V"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If


                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()




                ' Delete follows the same pattern as Draft. In view mode it parks "D" and
                ' redirects; otherwise it sets the tag and calls the delete routine.
                Case Is = "D"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()

                    End If


                ' Add follows the same pattern. A request from view mode parks "N" under ScrId &
                ' "CALLED" and redirects; otherwise the add routine runs here.
                Case Is = "N"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                ' Modify follows the same pattern, with "M" as the parked action and the edit
                ' routine as the local handler.
                Case Is = "M"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel takes a different path from the other actions. Its steps depend on both
                ' the view-mode tag and IsChildPage, and some outcomes leave the function before
                ' the final storage calls.
                Case Is = "Z"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' In view mode only a non-child page redirects. A child page in view mode
                        ' has stored state and parked "Z" but does not redirect, so it goes on to
                        ' the child handling below.
                        If Not (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                            ' This exit skips the storage calls after End Select. Storage was
                            ' already written just above, so nothing is lost.
                            Exit Function
                        End If
                    End If


                    ' Every child page ends here, whether or not it was in view mode. It calls
                    ' ProcBtnUp instead of the cancel routine and does not set the tag on this
                    ' path.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' The flag is set after ProcBtnUp returns. The function then exits, so the
                        ' final storage calls do not run for child pages.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If


                    ' Only a non-child page outside view mode reaches this point. It sets the tag
                    ' to "Z", runs the cancel routine, and then falls through to the final
                    ' storage.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()

                ' Confirm is the second branch, after Draft, that passes True to FnChangeColValues
                ' when it runs locally.
                Case Is = "C"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If


                ' Approval follows the common pattern: in view mode park "A" and redirect,
                ' otherwise set the tag and approve here.
                Case Is = "A"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If


                ' Reject follows the common pattern, with "R" as the parked action.
                Case Is = "R"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear follows the common pattern in view mode, parking "L" and redirecting.
                Case Is = "L"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        ' Outside view mode this is the only local path that calls its handler
                        ' without first setting the tag, so the tag keeps its earlier value.
                        ProcClearAction()
                    End If


                ' Print always runs on this page, whatever the mode, and the tag is changed only
                ' while it runs.
                Case Is = "P"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the tag saved at the top. For example, a tag of "V" becomes "P"
                    ' during printing and goes back to "V". A longer tag such as "MV" comes back
                    ' as just "V".
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))


                ' History follows the common pattern: park "H" and redirect in view mode,
                ' otherwise fetch the history here.
                Case Is = "H"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(ScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()

                    End If

                ' GetDraft follows the common pattern, with "G" as the parked action.
                Case Is = "G"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(ScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                ' GetUnauthorised follows the common pattern, with "U" as the parked action.
                Case Is = "U"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(ScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If


                ' Execute parks "E" and redirects in view mode. Otherwise it runs locally and,
                ' like Print, restores the earlier tag afterwards.
                Case Is = "E"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(ScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' This restores the last character saved at the top, so after execute the
                        ' tag is back to the mode the page was in before.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                    End If

            End Select
            ' Every branch that does not exit early reaches these calls, including the redirect
            ' branches, because their redirects do not end the request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch

            ' A bare Throw re-raises the same exception with its original stack trace, so callers
            ' see the failure from inside the handler.
            Throw
        End Try


    End Function


#End Region ' Toolbar Imp

End Class
