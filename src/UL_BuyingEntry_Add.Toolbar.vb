' Routes toolbar button presses on the buying entry page by a one-letter action code. For most
' codes an audit row is written first, unless the caller suppresses it. The flow then depends on
' the current operation tag read through FnRtnColValue("evOprtnTag"). When that tag is "V", the
' requested code is parked in session, state is stored, and the browser is redirected to
' StrAddPageName. Otherwise the tag is updated through FnChangeColValues and the matching Proc
' handler runs in place. The tag's previous last character is kept in ViewState so Print and
' Execute can put it back afterwards.
Imports WELNONO.FRW
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports WELNONO.COMMON
Imports TBWAppServices
Imports TBWComponents
Imports TBWConnectionString
Imports TBWControls
Imports System.Web.Script.Serialization
Partial Class UL_BuyingEntry_Add : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is a single-letter code (F, V, D, N, M, Z, C, A, R, L, P, H, G, U, E); passing
    ''' blnFrmShowMsg as True skips every audit insert but leaves the rest of the flow unchanged. An
    ''' unrecognised code matches no Case, so no audit is written and only the two persistence calls
    ''' after the Select run.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Captured before any branch changes the tag, so it holds the value from before this
            ' call. Only the Print branch and the in-page Execute branch read it back, at 223 and
            ' 303.
            Me.ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            ' The hidden field carries four positional values; positions 1 to 4 are reused below
            ' as the MID, SCR, MPT and ACR query-string parameters of the redirect, in that order.
            Dim strMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Most branches share one shape: an optional audit, then either redirect-from-view
            ' (tag is "V") or run the handler in place. View, Print, Cancel and Clear depart from
            ' that shape.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit row gets the session's UNQID and evUsrId, the menu id from
                        ' hidden-field position 1, today's date formatted with
                        ' Global_asax.DateFormat, and a label naming the action ("Draft" here).
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not run on this request; it is handed to the add
                    ' page. Example: with screen id S1, session key "S1CALLED" receives "F", the
                    ' tag becomes "F", state is stored, and the browser is sent to StrAddPageName.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        ' Passing False for endResponse lets the response continue, so execution
                        ' falls out of the Select and the storage calls after it run again. Child
                        ' pages get an extra CHILD=YES parameter on top of ACR, MID, SCR, MPT and
                        ' SCRTYP.
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                       Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                       
                    Else
                        ' Draft and Confirm (154) are the only in-page branches that pass True as
                        ' the third argument; every other FnChangeColValues call in this method
                        ' passes False.
                        FnChangeColValues("evOprtnTag", Action, True)

                        Call ProcDraftAction()
                    End If
                ' View has no redirect path: whatever the current tag, it sets the tag to "V" and
                ' opens the main page in place.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    Call FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcMainPgOpenAction()
                ' Delete follows the common pattern; in view mode it defers the delete to the add
                ' page, otherwise it runs ProcDeleteAction on this request.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcDeleteAction()
                    End If
                ' Add uses the same view-mode hand-off; outside view mode the tag becomes "N"
                ' before ProcAddAction runs, so the handler sees the new tag.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcAddAction()
                    End If
                ' Modify follows the common pattern; ProcEditAction runs only when the page is not
                ' already in view mode.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                         FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcEditAction()
                    End If
                ' Cancel is the only branch that exits early and skips the persistence calls at
                ' the end of the method, and its view-mode handling depends on whether this is a
                ' child page.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' In view mode on a non-child page it redirects and leaves at once; state
                        ' was already stored at 120-121, so skipping the final storage calls loses
                        ' nothing.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page reaches here either from view mode (tag already set to "Z" and
                    ' stored) or directly. In the direct case no storage call runs at all before
                    ' the exit.
                    If IsChildPage = True Then
                        ProcBtnUp()

                        ' Set after ProcBtnUp returns, marking in session that the up-button path
                        ' handled this cancel.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcCancelAction()
                    End If

                ' Confirm passes True to FnChangeColValues in its in-page branch, matching Draft;
                ' its view-mode branch passes False like the rest.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                ' Approval follows the common pattern; ProcApprovalAction runs only outside view
                ' mode.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcApprovalAction()
                    End If
                ' Reject follows the common pattern; ProcRejectAction runs only outside view mode.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcRejectAction()
                    End If
                ' Clear's in-page branch calls ProcClearAction without changing the tag, so the
                ' tag keeps whatever value it had before the button was pressed.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                           Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                             Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        Call ProcClearAction()
                    End If
                ' Print never redirects. Example: with tag "V", the tag becomes "P" for
                ' ProcPrintAction and is then set back to "V" from ViewState, so printing leaves
                ' the mode as it was.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ' History follows the common pattern; in place it sets the tag to "H" before
                ' loading history.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                         FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetHistoryAction()
                    End If
                ' GetDraft follows the common pattern, with ProcGetDraftAction running only
                ' outside view mode.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                         FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetDraftAction()
                    End If
                ' GetUnauthorised follows the common pattern; the handler here has no "Action"
                ' suffix in its name.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                       Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                       End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetUnauthorised()
                    End If
                ' Execute redirects from view mode like most branches. Its in-page branch sets "E"
                ' only while ProcExecuteAction runs, then restores the captured character the same
                ' way Print does.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If
            End Select
            ' Reached by every branch except the early exits in Cancel, including the redirect
            ' paths, so storage and session end up holding the tag as last set.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

End Class
