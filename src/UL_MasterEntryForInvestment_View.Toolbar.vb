' Routes a one-letter toolbar action to the page's handler for it and, unless blnFrmShowMsg is
' True, writes an audit row naming the action. The current operation tag, read through
' FnRtnColValue and set through FnChangeColValues, picks the path. While the tag is "V", most
' actions switch the tag, store the page's entry columns and dataset fields, leave a marker in
' Session keyed by the screen code, and redirect to StrAddPageName with the four query-string
' values taken from the hidden field. Otherwise the tag is set to the action and the matching Proc
' routine runs on this page. ViewState keeps the tag's last character so Print and Execute can put
' it back, and the two storage calls run again after the Select unless a branch exits early.
Partial Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

#Region "Toolbar Function"
    ''' <summary>
    ''' Action is matched against single-letter Case labels. A letter with no Case does nothing but
    ''' still reaches the storage calls at the end. No value is ever assigned to the function name,
    ''' so callers get Nothing back. Passing blnFrmShowMsg as True skips the audit insert in every
    ''' branch and changes nothing else.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Only the last character of the tag is kept, and it is captured before any branch
            ' changes the tag. Print and the local Execute path write this character back, so
            ' their temporary tag does not stick.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' All four values come from the same hidden field, by position 1 to 4. They are
            ' forwarded unchanged into the redirect query string as MID, SCR, MPT and ACR. strSCR
            ' also prefixes the Session marker key, and position 1 is read again for the audit
            ' row.
            Dim strMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Most branches share one shape: audit, then either redirect away when the tag is "V"
            ' or set the tag and run a local handler. View, Cancel, Print, Clear and Execute each
            ' depart from that shape in ways noted at their lines.
            Select Case Action
                Case "F" '*----Draft----------*/
                    If blnFrmShowMsg = False Then

                        ' The audit row carries the session's UNQID and evUsrId, the first
                        ' hidden-field value, today's date formatted with Global_asax.DateFormat,
                        ' and a verb naming the action. Only the verb differs between branches.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not carried out here; control is handed to the
                    ' add page instead.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen code followed by "CALLED". With strSCR "INV" this
                        ' stores "F" under "INVCALLED", and Session.Add overwrites any earlier
                        ' marker under that key.
                        Session.Add(strSCR & "CALLED", "F")

                        ' The tag is switched to the action letter before the entry columns and
                        ' dataset fields are stored and the page is left.
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Redirect with endResponse False does not stop this request.
                            ' Execution leaves the Select and runs the storage calls at the end a
                            ' second time. Child pages append CHILD=YES so the target still
                            ' receives the child flag.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument of FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If


                Case "V" '*----View-----------*/
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' View never redirects, whatever the current tag. Setting the tag to "V" here
                    ' is what sends the later actions down their redirect path.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()


                Case "D" '*----Delete---------*/

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete uses the same view-mode hand-off as Draft, storing "D" as the marker.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' Outside view mode the tag becomes "D" before ProcDeleteAction, so the
                        ' handler runs with the new tag in place.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()

                    End If
                Case "N"
                    '*----------Add action--------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()

                    End If
                Case "M"

                    '*----------Modify Action---------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify follows the common shape; the local path calls ProcEditAction rather
                    ' than a routine named after the letter.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                Case "Z"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' From view mode, a top-level page redirects and leaves through Exit Function
                    ' at once. That exit skips the final storage calls, which already ran just
                    ' above. A child page stores the same state but does not redirect, and falls
                    ' through to the close logic below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page never runs ProcCancelAction here and never sets the tag in this
                    ' block. It closes back to its parent, records "BtnUp" in Session under
                    ' BtnTriggered, and exits without the final storage calls.
                    If IsChildPage = True Then
                        ProcBtnUp() 'To close child page and go to parent
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        '*-----Cancel Action--------*/
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C" '*---------Confirm-----------*/

                    ' The audit call sits on a single-line If but behaves the same as in the other
                    ' branches.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' The True argument again sets Confirm apart from the other local paths,
                        ' Draft excepted.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()

                    End If
                Case "A" '*------------Approval-------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ' Approval and Reject follow the common shape, each storing its own letter
                        ' as the marker on the redirect path.
                        ProcApprovalAction()

                    End If
                Case "R" '*------Reject------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()

                    End If
                Case "L"

                    '*-------Clear Action---------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        ' Outside view mode, Clear leaves the tag unchanged, unlike every other
                        ' local handler.
                        ProcClearAction()
                    End If
                Case "P"
                    '*-------Print Action---------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    ' Print ignores view mode and always runs on this page. The tag is "P" only
                    ' while ProcPrintAction runs, then the character saved in ViewState is written
                    ' back. For example, a tag "V" before Print is "V" again afterwards.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                Case "H"
                    '*-------Get History Action---------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        ' History, GetDraft and Unauthorised all follow the common shape, each
                        ' storing its own letter as the marker.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()

                    End If
                Case "G"
                    '*-------Get Draft Action---------*/
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U" ' For Unauthorised
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ' This local handler's name does not end in Action, unlike its neighbours.
                        ProcGetUnauthorised()
                    End If
                Case "E" '*-----Execute------------*/

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        ' Execute restores the earlier tag from ViewState the same way Print does,
                        ' but only on the local path. From view mode it redirects like the other
                        ' actions.
                        FnChangeColValues("evOprtnTag", Action)
                        'Calling Execute
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                    End If

            End Select

            ' These calls run after every branch except the Cancel paths that use Exit Function,
            ' including after a redirect has been issued. The stored state therefore reflects the
            ' tag as each branch left it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Exceptions from any handler, audit call or redirect reach the caller unchanged.
            Throw
        End Try
    End Function
#End Region '************Toolbar Function****************************

End Class
