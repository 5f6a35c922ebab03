' Handles a toolbar button press on this page by sending a one-letter action code to the matching
' processing routine. Each action writes an audit-trail entry unless the call comes with
' blnFrmShowMsg set. The current mode is kept through FnRtnColValue and FnChangeColValues under
' the "evOprtnTag" key, and it decides the path taken. In view mode, most actions do not run their
' routine. Instead they save the entry state and redirect to the add page, using the menu, screen,
' MPT and ACR values held in the hidden query-string field. After the dispatch, entry columns and
' dataset fields are saved again into storage and session.
Imports WELNONO.Global_asax
Imports WELNONOFRW
Imports OM_CustInfo
Imports TTUser.TTCommon
Imports DAL_CustInfo
Imports System.Data.SqlClient
Imports System.DBNull
Imports System.Object
Imports TTDataAccess.TTDataAccess
Imports WELNONOFRW.FRWAddUpdate
Imports WELNONOFRW.FRWMenuProc
Partial Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

#Region "Called on Toolbar Actions"
    ' write common toolbar action functions

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then ' The action is already in the currently doing action to avoide repertition
            End If
            ' Only the last character of the current operation tag goes into ViewState. The Print
            ' path and the non-view Execute path read it back to restore the mode once they
            ' finish. For example, a page in Modify mode stores "M" here.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            Dim StrCurrMenu, StrCurrScreen, StrCurrMPT, StrCurrACR As String
            ' The same hidden-field value is read four times. Positions 1 to 4 give the menu,
            ' screen, MPT and ACR parts. Every redirect below rebuilds them into the MID, SCR, MPT
            ' and ACR query parameters, and position 1 also goes into every audit entry.
            StrCurrMenu = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrCurrScreen = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrCurrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrCurrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' An action letter that matches no case does no work beyond recording PreTBAction
            ' before the Select and the two storage calls after it.
            Select Case Action
                Case "F"
                    ' The audit call is skipped when blnFrmShowMsg is True. Otherwise it records
                    ' the session unique id, the user id, the menu value, today's date in
                    ' DateFormat and the label "Draft". Every case below uses this same shape with
                    ' its own label.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Draft")
                    End If
                    ' In view mode the draft is not processed here. The screen-specific CALLED
                    ' session key gets the action letter, the tag becomes "F", the state is saved,
                    ' and the user is sent to the add page. This pattern repeats for most actions
                    ' below.
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Storage and session are written after the tag change, so the saved state
                        ' already carries the new action letter when the redirect is issued.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' "&CHILD=YES" is appended only on child pages. False is passed to
                            ' Redirect, so the request keeps running and also reaches the storage
                            ' calls after the Select.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only actions that pass True as the third
                        ' argument of FnChangeColValues. Every other action calls it with two
                        ' arguments.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode branch. It always logs, sets the tag to "V" and calls
                ' ProcMainPgOpenAction, whatever mode the page is already in.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                ' Delete follows the Draft pattern with the "Delete" label. Outside view mode it
                ' sets the tag to "D" and calls ProcDeleteAction.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                ' Add follows the same pattern. Outside view mode it sets the tag to "N" and calls
                ' ProcAddAction.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' Modify follows the same pattern. Outside view mode it sets the tag to "M" and
                ' calls ProcEditAction.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other actions. In view mode, a page that is not a child
                ' redirects and leaves the Try at once, which skips the storage calls at the end.
                ' A child page in view mode gets the tag change and save but no redirect, and it
                ' continues into the child handling below.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exit Try here stops the cancel from also being processed on the
                            ' current page after the redirect.
                            Exit Try
                        End If
                    End If
                    ' On a child page, cancel never calls ProcCancelAction. It runs ProcBtnUp,
                    ' marks "BtnTriggered" as "BtnUp" in session, and exits before the trailing
                    ' storage calls. The tag only becomes "Z" if the view-mode branch above
                    ' already set it.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Try
                    Else
                        ' Only a page that is not a child, outside view mode, reaches this line.
                        ' It sets the tag to "Z" before ProcCancelAction runs.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm follows the Draft pattern, including passing True to FnChangeColValues
                ' outside view mode, and then calls ProcConfirmAction.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval follows the common pattern. Outside view mode it sets the tag to "A"
                ' and calls ProcApprovalAction.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                ' Reject follows the common pattern. Outside view mode it sets the tag to "R" and
                ' calls ProcRejectAction.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear redirects from view mode like the others.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, Clear calls ProcClearAction without changing the tag,
                        ' so the page stays in whatever mode it was in before the button press.
                        ProcClearAction()
                    End If
                ' Print has no view-mode redirect and is valid in any mode. The tag is "P" only
                ' while ProcPrintAction runs. For example, a page in Modify mode goes from "M" to
                ' "P" and back to "M" through PreTBAction.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)

                    ProcPrintAction()
                    ' Restoring the previous letter means the trailing storage calls save the
                    ' earlier mode rather than "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))


                ' History follows the common pattern. Outside view mode it sets the tag to "H" and
                ' calls ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                ' Get Draft follows the common pattern. Outside view mode it sets the tag to "G"
                ' and calls ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                ' Get Unauthorised follows the common pattern. Outside view mode it sets the tag
                ' to "U" and calls ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute logs with the "Execute" label and redirects from view mode with the tag
                ' left as "E".
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Execute")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then ' if the page is in view mode the redirect to home screen in draft mode
                        Session.Add(StrCurrScreen & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurrACR & "&MID=" & StrCurrMenu & "&SCR=" & StrCurrScreen & "&MPT=" & StrCurrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' On this non-view path, the previous letter is restored after
                        ' ProcExecuteAction, just as for Print. A page in Add mode therefore
                        ' returns to "N".
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                    End If
            End Select
            ' These two calls run after every branch except the two Exit Try paths in Cancel. They
            ' persist the tag and field values that the chosen branch left for the next request,
            ' even after a redirect has been issued.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Any exception from auditing, redirecting or the processing routines is rethrown with
            ' its original stack trace, so the caller decides how to report it.
            Throw
        End Try

    End Function
#End Region
End Class
