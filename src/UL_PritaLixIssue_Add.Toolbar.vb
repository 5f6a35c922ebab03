' Runs the page's toolbar: each one-letter action code writes an audit entry, then either sends
' the user to the add page or runs that action's handler on this page. The current mode is kept as
' the "evOprtnTag" value, read with FnRtnColValue and set with FnChangeColValues. When the mode is
' "V", most actions store the action in Session under the screen id plus "CALLED", save the entity
' and dataset fields through AsgnEntColintoStorage and AsgnDsfldsintoSession, and redirect to
' StrAddPageName. In any other mode the matching Proc handler runs here, and the same two save
' calls run again before the function returns.
Imports WELNONOFRW.FRW 
Imports System.Web.UI

Imports System.Web
Imports System.Web.UI.WebControls

Imports System.Runtime.Serialization.Formatters.Binary
Imports OM_CustInfo.OM_UL_PritaLixIssue
Imports DAL_CustInfo.DAL_UL_PritaLixIssue

Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Page Functions"

#Region "FnToolbarActions"
    ''' <summary>
    ''' Takes a one-letter toolbar code such as "N", "M", "D" or "P". When blnFrmShowMsg is True, no
    ''' audit entry is written, but the action still runs. A code that matches no Case writes no
    ''' audit and changes no mode, but still reaches the two save calls at the end.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If


            ' Keeps the last character of the current mode so that print and execute can restore
            ' it afterwards. For example, if the mode is "N" before a print, "N" is stored, the
            ' print runs under "P", and the mode then goes back to "N".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Hidden-field positions 1 to 4 are read once and sent on unchanged as the MID, SCR,
            ' MPT and ACR query values on every redirect below. StrScrID also builds the Session
            ' key that records which action started a redirect.
            Dim StrMnuID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcsRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Most cases follow one pattern: audit, then either a redirect when the mode is "V" or
            ' a local handler otherwise. P, V and Z break this pattern, and L differs in its local
            ' branch.
            Select Case Action

                Case "F"

                    If blnFrmShowMsg = False Then
                        ' The audit receives the Session's UNQID and evUsrId values, hidden-field
                        ' position 1, today's date formatted with Global_asax.DateFormat, and a
                        ' label for the action, here "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the action is not run here. It is recorded and handed to the
                    ' add page through a redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' Session.Add overwrites an earlier value under the same key, so only the
                        ' latest action is kept for this screen id.
                        Session.Add(StrScrID & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' The mode is changed before the two save calls, so the stored state
                        ' already carries the new action when the add page loads it.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' A child page keeps CHILD=YES in the redirect URL, so the target page
                        ' also opens as a child. Otherwise the URL is the same.
                        If IsChildPage = True Then

                            ' Passing False to Redirect does not end the response, so execution
                            ' goes on past the Select and the two save calls at the end run again.
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        ' F and C are the only cases that pass True as the third argument when
                        ' changing the mode. Every other case passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()

                    End If


                ' View has no redirect branch. It always switches the mode to "V" and reopens the
                ' main page here.
                Case "V"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If


                    ' Setting the mode to "V" is what makes a later toolbar action take the
                    ' redirect branch instead of running locally.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()


                Case "D"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If


                    ' Delete from view mode is handed off by redirect. From any other mode
                    ' ProcDeleteAction runs on this page.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()

                    End If

                Case "N"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If


                    ' For example, pressing "N" while the mode is "V" stores "N" under the screen
                    ' id plus "CALLED", sets the mode to "N", saves, and redirects to the add page
                    ' with ACR, MID, SCR, MPT and SCRTYP.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()


                    End If


                Case "M"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If


                    ' Pressing "M" from "V" redirects in the same way. From a mode such as "N" it
                    ' sets the mode to "M" and calls ProcEditAction on this page.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)

                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()

                    End If


                ' Cancel is the only action whose path depends on whether the page is a child as
                ' well as on the current mode.
                Case "Z"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' In view mode only a non-child page redirects. Exit Function here skips
                        ' the final save calls, because the state was already saved just above.
                        If Not IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page, whether or not it came through the view branch, moves up with
                    ' ProcBtnUp. It never runs ProcCancelAction.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' Records which button fired for code that reads this Session value later.
                        ' The early exit after it skips the final save calls.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()

                    End If


                Case "C"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    ' Confirm follows the shared pattern, but its local branch passes True when
                    ' changing the mode, as Draft does.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()

                    End If


                Case "A"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()

                    End If

                Case "R"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()

                    End If

                ' Clear follows the shared redirect pattern in view mode.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        ' Unlike the other actions, the local Clear branch calls its handler
                        ' without first changing the mode.
                        ProcClearAction()
                    End If


                ' Print has no view-mode branch. It always runs on this page, whatever the mode
                ' is.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Sets the mode back to the value saved in PreTBAction, so a print leaves the
                    ' page in the mode it had before.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                Case "H"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()


                    End If

                ' Get Draft follows the shared pattern. It is audited as "GetDraft" and handled
                ' locally by ProcGetDraftAction.
                Case "G" 'Draft Action


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()


                    End If

                ' Get Unauthorised follows the same pattern, with ProcGetUnauthorised as its local
                ' handler.
                Case "U" 'GetUnauthorised


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()

                    End If

                ' Execute redirects from view mode like the other actions. Its local branch, like
                ' Print, restores the earlier mode afterwards.
                Case "E"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then

                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & StrAcsRights & "&MID=" & StrMnuID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Restores the mode saved at the start, so the page does not stay in the
                        ' "E" mode after the execute handler returns.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If


            End Select


            ' Every path that does not exit early ends here and saves the entity and dataset
            ' fields, including after a Redirect with False and after a local handler has run.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            Exit Function

        Catch
            ' Any exception from an audit, redirect, save or handler is rethrown to the caller, so
            ' the function itself never reports a partial action.
            Throw

        End Try

    End Function
#End Region

#End Region

End Class
