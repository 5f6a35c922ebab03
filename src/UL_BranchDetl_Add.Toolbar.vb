' Dispatches a one-letter toolbar action code for the branch-detail add page to the matching Proc
' routine, and keeps the "evOprtnTag" column in step with the action being performed. Each case
' first writes an audit row unless the call came from a message prompt. If the page is in view
' mode ("V"), most cases record the requested action in Session, save entity and dataset state,
' and redirect to StrAddPageName with the module, screen, menu parent, access and screen-type
' codes; otherwise the action runs in place. After the Select, entity and dataset state is saved
' again on every path except those that leave by Exit Function.
Imports OM_CustInfo
Imports System.Data.SqlClient
Imports TTDataAccess
Imports System.Web
Imports System.Object
Imports Global_asax
Imports System.Web.UI
Imports System
Imports System.Reflection
Imports System.Web.UI.WebControls
Partial Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page


#Region "Functions"

    ''' <summary>
    ''' Action is one of the letters matched below; any other value matches no case, so only the
    ''' trailing save of entity columns and dataset fields runs. When blnFrmShowMsg is True, every
    ''' audit insert is skipped and the rest of the case still runs.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' Keeps the last character of the current operation tag across postbacks so Print and
            ' Execute can put it back when they finish. It is captured before any case changes the
            ' tag; for example, a tag of "M" is stored as "M".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' All four codes come from the same hidden field, read by position 1 to 4, and are
            ' used only to rebuild the query string for the redirects below.
            Dim StrCurMOD As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)                                'Variable to hold Current Module Code
            Dim StrCurSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)                                'Variable to hold Current Screen Code
            Dim StrCurMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)                                'Variable to hold Current Menu Parent Code
            Dim StrCurACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)                                'Variable to hold Current Access Code
            Select Case Action                                                                                  'This Select Case Will Call The Respective Procedure
                Case "F"

                    If Not blnFrmShowMsg Then
                        ' The audit row takes the session's unique id and user id, the module code
                        ' (position 1 of the hidden field again), today's date formatted with
                        ' DateFormat, and a label naming the action; every case makes this same
                        ' call with its own label.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Draft")
                    End If
                    ' In view mode the action is not run here: the page hands it off by
                    ' redirecting to the add page, which can read the Session flag set next.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites any earlier value under the same key, so "<screen
                        ' code>CALLED" holds only the most recently requested action, "F" here.
                        Session.Add(StrCurSCR & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Entity columns and dataset fields are saved before the redirect so the
                        ' current record is in storage when the add page handles its next request.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Redirect with endResponse False does not stop the request, so
                            ' execution continues past End Select and saves state a second time.
                            ' For example, StrAddPageName "P.aspx" with codes a, m, s, p and type
                            ' t gives "P.aspx?ACR=a&MID=m&SCR=s&MPT=p&SCRTYP=t&CHILD=YES"; the
                            ' non-child form omits "&CHILD=YES".
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft is one of only two actions ("F" and "C") that pass True as the
                        ' third argument when setting the tag.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode check or redirect: it always sets the tag to "V" and
                ' reopens the main page, which puts the page in the state the other cases test
                ' for.
                Case "V"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "View")
                    End If

                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                Case "D"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Delete")
                    End If

                    ' Delete follows the same view-mode redirect pattern as Draft; only the
                    ' Session flag value, the audit label and the routine run in place differ.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                Case "N"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Add")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                Case "M"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Modify")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other cases: in view mode only a non-child page
                ' redirects, and it then leaves at once with Exit Function, so the trailing save
                ' after End Select is skipped.
                Case "Z"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Cancel")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A child page in view mode still sets the flag to "Z" and saves state,
                        ' but it does not redirect here; it falls through to the ProcBtnUp path
                        ' below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page never calls ProcCancelAction: it runs ProcBtnUp, marks "BtnUp"
                    ' in Session("BtnTriggered"), and exits without the trailing save. Outside
                    ' view mode on a child page, the tag is left unchanged.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page outside view mode sets the tag to "Z" and cancels
                        ' in place, then reaches the trailing save.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If
                Case "C"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Confirm")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Like Draft, Confirm passes True as the third argument when setting the
                        ' tag.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                Case "L"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Clear")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' In-place Clear does not change the operation tag, so the page stays in
                        ' whatever mode it was in before clearing; only the view-mode branch sets
                        ' the tag to "L".
                        ProcClearAction()
                    End If
                ' Print has no view-mode redirect and always runs in place.
                Case "P"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restores the tag saved in ViewState("PreTBAction") so printing does not
                    ' leave the page in "P" mode; for example, printing while the tag is "M"
                    ' returns it to "M".
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                Case "H"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                Case "E"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Execute")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCurSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCurACR & "&MID=" & StrCurMOD & "&SCR=" & StrCurSCR & "&MPT=" & StrCurMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Execute restores the previous tag the same way Print does, but only on
                        ' the in-place branch; from view mode the tag is still "E" when the
                        ' redirect is issued.
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    End If
            End Select
            ' Reached by every case except the two Cancel exits. On redirecting branches this
            ' repeats the save already done just before Response.Redirect, because the redirect
            ' does not end the request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function


#End Region


End Class
