' Routes a one-letter toolbar action code for this page to the handler for that action, and writes
' an audit entry first unless the caller passes blnFrmShowMsg as True. The current operation tag,
' read from the evOprtnTag column, picks the route. While the tag is "V", most actions are not run
' on this request: the requested letter is recorded in Session, the form state is stored, and the
' add page is reloaded so the action runs there. Otherwise the tag is switched to the action and
' the matching Proc procedure runs in place. The previous tag is kept in ViewState so Print and
' Execute can restore it. Apart from the Cancel paths that exit early, every path ends by writing
' entity columns to storage and dataset fields to Session.
Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

#Region "Form Level action buttom triggered events"
    ''' <summary>
    ''' Action should be one of the single letters in the Case labels below. An unknown letter
    ''' matches no branch but still reaches the two storage calls at the end. blnFrmShowMsg only
    ''' suppresses the audit insert in each branch; routing is the same either way.
    ''' </summary>
    Private Function FnToolbarActions(Action As String, Optional blnFrmShowMsg As Boolean = False)
        Try
            If Right(FnRtnColValue("evOprtnTag"), 1) = Action And Not blnFrmShowMsg Then
            End If
            ' The last character of the current tag is saved before any branch changes it. For
            ' example, tag "M" gives PreTBAction "M", which Print and Execute write back after
            ' their procedures run. Right returns an empty string when the tag is empty.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The hidden field carries the page's query values. Pieces 1 to 4 are reused to
            ' rebuild the MID, SCR, MPT and ACR parameters for every redirect below, and piece 1
            ' is also the menu value sent with each audit entry.
            Dim FRW_MainMnu As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim FRW_ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim FRW_ScrMpt As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim FRW_AccessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case Action
                Case "F"
                    ' Each audit row gets the session's UNQID, the literal "Screen", the user id,
                    ' menu piece 1, today's date formatted with Global_asax.DateFormat, and a
                    ' label for the action, here "Draft".
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' In view mode the action is deferred to a fresh request. The letter is stored
                    ' under the screen id plus "CALLED", the tag is switched, the form state is
                    ' saved, and the add page is requested again.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' With a screen id of "S1", the key is "S1CALLED". Session.Add overwrites
                        ' an existing key, so a second click replaces the stored letter instead of
                        ' failing.
                        Session.Add(FRW_ScrId + "CALLED", "F")
                        Call FnChangeColValues("evOprtnTag", Action)
                        ' Storage and Session must be filled before the redirect; otherwise the
                        ' reloaded page would not have the current entity columns and dataset
                        ' fields.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Redirect with False does not end the response, so execution carries
                            ' on past End Select and the storage calls at the end run a second
                            ' time. CHILD=YES is appended only when the page is a child page.
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm pass True as a third argument to FnChangeColValues.
                        ' Every other branch uses the two-argument form.
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                Case "V"  'View
                    ' View has no redirect path. It always sets the tag to "V" and runs the main
                    ' page open procedure on this request, whatever the current tag is.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()
                Case "D"  'Delete
                    ' Delete follows the same two routes as Draft: redirect while the tag is "V",
                    ' otherwise switch the tag and run ProcDeleteAction here.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "D")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If
                Case "N"  'Add
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "N")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If
                Case "M"  'Modify
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "M")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If
                Case "Z"  'Cancel
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    ' Cancel differs from the other branches: both a view-mode redirect and a
                    ' child-page check can apply, and either one ends the function early.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "Z")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' Only a top-level page redirects here. Exit Function skips the final
                        ' storage calls, which have just been made above.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page never reaches ProcCancelAction. It runs ProcBtnUp and marks
                    ' BtnTriggered as "BtnUp" in Session, then exits without the final storage
                    ' calls. If the tag was "V", it has already been switched to "Z" above.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' This path is reached only on a top-level page whose tag is not "V"; a
                        ' top-level page in view mode redirects and exits before reaching it.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If
                Case "C"  'Confirm
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    ' Confirm, like Draft, passes True when switching the tag on the in-page path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "C")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                Case "A"  'Approval
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "A")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If
                Case "R"  'Reject
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "R")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If
                Case "L"  'Clear
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    ' Clear redirects from view mode like the others, but the in-page path below
                    ' leaves the tag as it was.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "L")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' No FnChangeColValues call precedes ProcClearAction, so evOprtnTag keeps
                        ' its earlier value. PreTBAction also holds that earlier value.
                        Call ProcClearAction()
                    End If
                Case "P"  'Print
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    ' Print has no view-mode redirect. The tag is "P" only while ProcPrintAction
                    ' runs and is then restored from PreTBAction; for example "M" becomes "P" and
                    ' then "M" again.
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    ' ViewState returns an Object, and that value is passed straight back as the
                    ' tag value.
                    Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H"  'GetHistory
                    ' The audit label here is "History", which does not match the "GetHistory"
                    ' name in the Case comment.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "H")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If
                Case "G"  'GetDraft
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "G")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If
                Case "U"  'GetUnauthorised
                    ' The audit label is "GetUnauthorised", and the in-page handler is
                    ' ProcGetUnauthorised.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "U")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If
                Case "E"
                    ' Code "E" is logged with the label "Execute" and otherwise follows the
                    ' standard view-mode redirect pattern.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "E")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        ' Only the in-page path restores the previous tag. After a view-mode
                        ' redirect the tag stays "E" for the reloaded page.
                        Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every branch except the Cancel exits, including after a redirect issued
            ' with False. Entity columns are written before dataset fields, in the same order as
            ' inside the branches.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch
            ' Any exception is rethrown to the caller with its original stack trace, so no branch
            ' handles errors itself. Work already done, such as an audit insert or a stored
            ' Session value, stays in place.
            Throw
        End Try
    End Function


#End Region

End Class
