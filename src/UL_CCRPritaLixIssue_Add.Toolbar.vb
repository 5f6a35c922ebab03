' Runs the page's toolbar commands, each identified by a one-letter action code. Unless the call
' comes from the message flow, every command first writes an audit record. When the page's current
' operation tag is "V", most commands store the new code in session, save page state and redirect
' to the add page with the page identifiers on the query string. Otherwise the matching Proc
' handler runs in place. Print and Execute switch the tag only while their handler runs and then
' restore the tag saved in ViewState. Page state is saved again after the Select unless a Cancel
' branch exits early.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports VB = Microsoft.VisualBasic
Imports System.Web.UI.WebControls.TableRow
Imports System.Web.UI.WebControls.Style
Imports System.Web.UI.WebControls.TableCell
Imports System.Web.HttpServerUtility
Imports System.Web.HttpRequest
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTUIControls.TTControls
Imports WELNONO.WELNONO
Imports TTDateWeb.TTDate.TTDate


Partial Public Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page
    'Private STMs & Overridden Fns

#Region "FrameWork"

    ''' <summary>
    ''' Action is the one-letter toolbar code. Passing blnFrmShowMsg as True skips only the audit
    ''' writes; everything else runs the same. No return value is ever assigned, so callers always
    ''' get Nothing back. Codes not listed in the Select change nothing and only save page state at
    ''' the end.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If Not blnFrmShowMsg = True And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the current operation tag before any branch changes it.
            ' The Print branch and the in-place Execute branch restore the tag from here. For
            ' example, if the tag ends in "V", PreTBAction becomes "V", and after printing the tag
            ' is set back to "V".
            Me.ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden query-string value give the identifiers that the
            ' redirect branches send back as MID, SCR, MPT and ACR. Position 1 is read again for
            ' each audit call, and strScreenID also forms the session key for the pending action.
            Dim strACRMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScreenID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPTID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACRID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each Case below follows the same shape unless noted: audit, then either hand off by
            ' redirect when the tag is "V" or run the handler on this page.
            Dim strTBAction As String = Action
            Select Case strTBAction
                ' Draft.
                Case "F" 'Draft

                    ' The final argument is the label stored in the audit trail, which differs
                    ' from the action code, for example "Add" for N and "Approval" for A.
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' A "V" tag means the page is in view mode, so the action is not run here but
                    ' handed to the add page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key joins the screen ID with "CALLED". For a screen ID of "S01",
                        ' session "S01CALLED" holds "F", which records which action the hand-off
                        ' was for.
                        Session.Add(strScreenID & "CALLED", "F")
                        ' The tag is changed before saving so that the saved state already carries
                        ' the new action when the next request reads it back.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Entity columns and dataset fields go into storage and session before the
                        ' redirect because the redirected request can only read state from there.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False does not end the response, so execution continues past
                            ' End Select and the two save calls at the end run again. Child pages
                            ' add CHILD=YES so the target knows it is a child.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument when changing the tag in place.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never hands off by redirect: it always sets the tag and reopens the main
                ' page, whatever the current tag is.
                Case "V" 'View
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete.
                Case "D" 'Delete 
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, the tag becomes "D" before ProcDeleteAction runs, so
                        ' the handler sees the delete state.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Save as new record; audited as "Add".
                Case "N" 'Save=>New

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Save of an existing record; audited as "Modify".
                Case "M" 'Save=>Modify

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel is the only branch with early exits, and both exits skip the final save
                ' calls.
                case "Z" 'Cancel

                    ' Cancel is audited before any hand-off or exit, so even the early exits leave
                    ' an audit record.
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    ' In view mode, state is saved for both page kinds, but only a non-child page
                    ' redirects and exits at this point. A child page falls through to the
                    ' IsChildPage check below with its tag already set to "Z".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Exit Function right after the redirect keeps the second save at the end
                        ' from running for this path.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    If IsChildPage Then
                        ProcBtnUp()
                        ' The "BtnUp" marker is written to session after ProcBtnUp returns, and
                        ' the function exits without the final save.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                ' Confirm changes the tag with True, matching Draft.
                Case "C" 'Confirm

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approve; audited as "Approval".
                Case "A" 'Approve

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                ' Reject.
                Case "R" 'Reject
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear.
                Case "L" 'Clear

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other branches, Clear runs its handler outside view mode
                        ' without changing the tag, so ProcClearAction sees whatever tag was
                        ' current.
                        ProcClearAction()
                    End If
                ' Print skips the view-mode check: it sets the tag to "P" only for the duration of
                ' ProcPrintAction, then restores the value saved at entry. For example, V becomes
                ' P while printing and then V again.
                Case "P"
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"), False)
                ' History retrieval.
                Case "H" 'History Action

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft; audited as "GetDraft".
                Case "G"

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' GetUnauthorised; audited as "GetUnauthorised".
                Case "U"

                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute.
                Case "E"
                    If Not blnFrmShowMsg = True Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRID & "&MID=" & strACRMID & "&SCR=" & strScreenID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Only the in-place Execute path restores the saved tag. After a view-mode
                        ' hand-off, the tag stays "E".
                        FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"), False)
                    End If
            End Select
            ' Every path except the Cancel exits ends here, so storage and session match the final
            ' tag. On the redirect paths this is a second save with the same values.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function
#End Region 

End Class
