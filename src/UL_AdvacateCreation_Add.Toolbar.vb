' Routes a one-letter toolbar action to the matching page procedure and keeps the page's operation
' tag in step with it. Most branches follow the same two-way pattern. If the current operation tag
' is "V", the branch records the pending action in Session, saves entity columns and dataset
' fields, and redirects to the add page with the same query values. Otherwise it sets the tag to
' the action letter and runs the handler in place. Apart from the Cancel exits, every path ends by
' saving columns and session fields again, so the next request reads the updated tag and data.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

#Region "Action Calls Based on Toolbar Action"
    ''' <summary>
    ''' blnFrmShowMsg defaults to Nothing, which becomes False for a Boolean. A plain call therefore
    ''' writes an audit row in every branch, and passing True skips the audit insert.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = Nothing)


        Try
            Dim StrMID As String
            Dim StrSCR As String
            Dim StrMPT As String
            Dim StrACR As String
            If (blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If
            ' Right(..., 1) keeps only the last character of the current tag. For example, a tag
            ' of "M" stores "M". Print always reads this ViewState value back afterwards, and
            ' Execute reads it back when it runs in place.
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden query-string field are read once here. They are
            ' reused to rebuild the identical query string on every redirect below.
            StrMID = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            StrSCR = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)

            ' A letter with no Case here does nothing inside the Select. It still reaches the
            ' final saves.
            Select Case Action
                Case "F" '--Filed Action

                    ' This guard is repeated in every branch, so passing True suppresses only the
                    ' audit row and not the action itself.
                    If blnFrmShowMsg = False Then

                        ' The audit call passes the session unique id, the literal "Screen", the
                        ' user id and hidden value 1 (the same value as StrMID). It also passes
                        ' today's date formatted with Global_asax.DateFormat and a per-action
                        ' label, here "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    End If
                    ' A "V" tag means the page is in view state. The action is deferred to a fresh
                    ' load of the add page instead of running now.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' The key is the screen value plus "CALLED". For example, StrSCR "ABC"
                        ' gives "ABCCALLED" = "F", which the reloaded page can read. Session.Add
                        ' overwrites any earlier value under that key.
                        Session.Add(StrSCR + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Storage and session must be written before the redirect so the add page
                        ' can rebuild its state from them.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            ' Redirect with False does not end the response. Execution continues
                            ' past End Select and runs the saves at the bottom a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' The in-place paths of Draft and Confirm pass True as the third argument.
                        ' Every other FnChangeColValues call here passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects. It always sets the tag to "V" and reopens the main page in
                ' place, which puts the page into the state the other branches test for.
                Case "V" '--View Action

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")

                    End If
                    FnChangeColValues("evOprtnTag", Action, False)

                    ProcMainPgOpenAction()

                ' Delete uses the same redirect-or-run pattern as Draft, with the audit label
                ' "Delete". Its in-place path calls ProcDeleteAction.
                Case "D" '--Delete Action
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If

                ' Add New follows the same pattern. Its in-place path sets the tag to "N" before
                ' ProcAddAction, so the handler sees the new tag.
                Case "N" '--Add New Action
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                ' Modify follows the same pattern, with the audit label "Modify" and the handler
                ' ProcEditAction.
                Case "M"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other branches. Its redirect happens only for a page
                ' that is not a child page, and a child page is handled by the block below.
                Case "Z"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exit Try leaves the whole Try block. This skips the child-page
                            ' block, the in-place cancel and the final saves at the bottom.
                            Exit Try
                        End If
                    End If

                    ' A child page reaches here directly when the tag was not "V". It also reaches
                    ' here after the "V" block above, which has already set the tag to "Z" and
                    ' saved state without redirecting.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        ' Exit Try skips the final storage and session saves for a child-page
                        ' cancel. ProcBtnUp and the "BtnUp" session flag are the only effects
                        ' after the optional "V" block.
                        Exit Try
                    End If
                    ' Only a non-child page whose tag is not "V" reaches the in-place cancel.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcCancelAction()


                ' Confirm follows the same pattern. Its in-place path passes True to
                ' FnChangeColValues, as Draft does.
                Case "C"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approval follows the same pattern, with the audit label "Approval" and the
                ' handler ProcApprovalAction.
                Case "A"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                ' Reject follows the same pattern, with the audit label "Reject" and the handler
                ' ProcRejectAction.
                Case "R"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                ' Clear follows the same redirect pattern when the tag is "V".
                Case "L"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        ' The in-place Clear path leaves the operation tag unchanged before
                        ' calling ProcClearAction, so the tag keeps its earlier value.
                        ProcClearAction()
                    End If

                ' Print never redirects, even when the tag is "V".
                Case "P"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")

                    End If
                    ' The tag is "P" only while ProcPrintAction runs. For example, a tag of "M"
                    ' becomes "P" and then goes back to "M" on the next line.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()

                    ' The restore uses the last character saved in ViewState at the start,
                    ' converted from the stored Object.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                ' History follows the same redirect-or-run pattern, with the audit label "History"
                ' and the handler ProcGetHistoryAction.
                Case "H"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                ' Get Draft follows the same pattern, with the audit label "GetDraft" and the
                ' handler ProcGetDraftAction.
                Case "G"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                ' Get Unauthorised follows the same pattern, with the audit label
                ' "GetUnauthorised" and the handler ProcGetUnauthorised.
                Case "U"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute follows the same redirect-or-run pattern, with the audit label
                ' "Execute".
                Case "E"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCR + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCR & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Only the in-place Execute path restores the previous tag. The redirect
                        ' path leaves the tag at "E" for the reloaded page.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If

            End Select
            ' These saves run after every branch except the two Cancel exits, including the
            ' redirect branches that already saved once. They capture any tag change made by the
            ' handlers above.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' The bare Throw rethrows the original exception with its stack trace. Failures in
            ' audit, handlers or saves reach the caller unchanged, and any state saved before the
            ' failure stays written.
            Throw
        End Try

    End Function


#End Region
End Class
