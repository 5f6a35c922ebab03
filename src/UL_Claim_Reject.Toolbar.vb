' Runs one toolbar action, named by a single letter, for the claim-reject page. Unless the call
' comes from a message (blnFrmShowMsg), it first writes an audit row. If the page's "evOprtnTag"
' value is "V", most letters store the chosen letter in Session and redirect to StrAddPageName,
' passing the hidden query-string parts along. Otherwise they set the tag and call the matching
' Proc handler. The previous tag is saved in ViewState first, so Print and Execute can put it
' back, and entity columns and dataset fields are synced to storage and Session at the end.
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports WELNONOFRW.FRW

Partial Public Class UL_Claim_Reject
    Inherits System.Web.UI.Page

#Region "ToolbarFunctionalitiesAction"
    '***********************************************  Toolbar Functionalities Action ******************************************************** 
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        ' The Catch rethrows with a bare Throw, so callers get the original exception and stack
        ' trace. No value is ever assigned to the function, so it returns Nothing.
        Try
            ' These hold positions 1 to 4 of HdnPageQryStrVal. They are written back into every
            ' redirect URL in the order ACR, MID, SCR, MPT.
            Dim StrMID As String
            Dim StrSCR As String
            Dim StrMPT As String
            Dim StrACR As String
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' The last character of the current tag is recorded before any branch changes it.
            ' Print and Execute use it to restore the tag afterwards. For example, with a tag of
            ' "V", Print sets the tag to "P" and then back to "V". StateBag.Add replaces any value
            ' stored on an earlier postback.
            ViewState.Add("PreTBAction", Right(FnRtnColValue("evOprtnTag"), 1))
            StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrSCR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' A letter that matches no Case runs no handler and no audit, but still reaches the
            ' storage and Session sync after End Select.
            Select Case Action 'Run respective action according to the toolbar tag clicked
                ' "F" is audited as "Draft".
                Case "F"
                    ' Every branch follows this guard: when blnFrmShowMsg is True, no audit row is
                    ' written and only the action runs.
                    If Not blnFrmShowMsg Then
                        ' The audit arguments are the session's UNQID, the literal "Screen", the
                        ' user id, query-string part 1 (the same value as StrMID), today's date
                        ' formatted with Global_asax.DateFormat, and the action label.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not run on this page. The letter is stored under
                    ' the key StrSCR & "CALLED"; for example, an SCR part of "S1" with action "F"
                    ' stores "F" under "S1CALLED".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The entity columns and dataset fields, including the tag just changed,
                        ' are saved to storage and Session before the redirect, so they outlive
                        ' this request.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Child pages get "&CHILD=YES" added to the URL. Because Redirect is
                        ' called with False, the response is not ended, so execution continues
                        ' past End Select and the final sync runs a second time.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        ' The third argument True is passed here and for Confirm. The existing
                        ' comment ties it to running the action without saving; the other branches
                        ' omit it.
                        FnChangeColValues("evOprtnTag", Action, True) 'To run functionalitywithoutsaving
                        ProcDraftAction()
                    End If
                ' View has no redirect path. It always sets the tag to "V" and runs the main-page
                ' open handler, whatever the current tag is.
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                ' Delete follows the same pattern: store the letter and redirect from view mode,
                ' otherwise set the tag and run the delete handler.
                Case "D"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                ' "N" is audited as "Add" and ends in ProcAddAction outside view mode.
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' "M" is audited as "Modify" and ends in ProcEditAction outside view mode.
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel ("Z") treats child pages differently from every other branch.
                Case "Z"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' In view mode on a non-child page, the function redirects and exits right
                    ' away. The sync for this path has already been done just above.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A child page in view mode does not redirect. It falls through to the
                        ' child-page handling below, with the tag already set to "Z" and state
                        ' already synced.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page, Cancel runs ProcBtnUp and sets Session("BtnTriggered") to
                    ' "BtnUp". It then exits without the final sync, and, unless the tag was "V",
                    ' leaves the tag unchanged.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only non-child pages outside view mode set the tag to "Z" and run
                        ' ProcCancelAction, then reach the final sync.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                ' Confirm ("C") sets the tag with the same True argument that Draft uses before
                ' calling ProcConfirmAction.
                Case "C"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' "A" is audited as "Approval"; "R" below is audited as "Reject". Both use the
                ' shared pattern.
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' "L" is audited as "Clear".
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        ' This is the only non-view path that runs its handler without setting the
                        ' tag to its own letter. The tag keeps its prior value.
                        ProcClearAction()
                    End If
                ' Print runs in any mode and never redirects. The tag is "P" only while
                ' ProcPrintAction runs and is then restored from ViewState("PreTBAction").
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' "H" is audited as "History" and ends in ProcGetHistoryAction outside view mode.
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' "G" is audited as "GetDraft", and "U" below as "GetUnauthorised". Both use the
                ' shared redirect-or-run pattern.
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute is the only redirecting branch that also restores the tag after its
                ' handler. Outside view mode it sets "E", runs ProcExecuteAction, and then puts
                ' back the letter saved in PreTBAction.
                Case "E"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' This final sync runs for every branch except the two Cancel exits. It captures tag
            ' changes and any state the handler set. On redirect paths it repeats the sync already
            ' done before the redirect.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
End Class
