' Dispatches a one-letter toolbar action for this page. Each action writes an audit entry and
' changes the operation tag read through FnRtnColValue and written through FnChangeColValues. If
' the tag on entry is "V", most actions record the requested letter in session and redirect to
' StrAddPageName, rebuilding the query string from the four values in HdnPageQryStrVal. Otherwise
' the matching Proc handler runs in this request. The tag letter from before dispatch is saved in
' ViewState so Print and Execute can restore it. Every path except the Cancel exits ends by
' calling AsgnEntColintoStorage and AsgnDsfldsintoSession.
Imports System
Imports System.Web.UI.WebControls
Imports System.XML
Imports TTUTILFormatter
Imports THEFORMSIMPL.UIProcs.CustUIProcs
Imports THEFORMSIMPL.UIProcs.SysAdminUIProcs
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Web.SessionState
Imports TTUTILWFCTRLS
Imports TTUTILDALWF
Imports TTUTILDALFRWBEANSCODEGEN.DALFrwBeansCodeGen
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports AjaxControlToolkit
Imports System.Web.UI.WebControls.WebControl
Imports TTUTILDYNTXTM
Imports THEBSDALWEBSERVICE

Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page


#Region "Functions"

#Region "FnToolbarActions"
    ''' <summary>
    ''' Action is the toolbar letter: F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other
    ''' letter matches no case and only reaches the closing storage calls. When blnFrmShowMsg is
    ''' True, every audit entry is skipped and the rest of the flow is unchanged. No return value is
    ''' ever assigned, so a caller that reads the result gets Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' PreTBAction, saved just below, is the last character of the tag on entry; for example, a
        ' tag of "V" stores "V". It has to be taken before any case changes the tag, because Print
        ' and Execute write it back after their handlers.
        Try

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''Added on 23/05/2008
            ''

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''Handling of refreshing a particular screen where Ctrl+F5 is pressed
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            'End of Code which is added on 23/05/2008
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim StrMId As String = Nothing
            Dim StrScrId As String = Nothing
            Dim StrMptId As String = Nothing
            Dim StrAcr As String = Nothing
            Dim StrApprStatus As String = Nothing
            Dim StrRecStatus As String = Nothing
            ' Positions 1 to 4 of the hidden value become MID, SCR, MPT and ACR. They are read
            ' once and reused in every redirect URL below, so changing a position number changes
            ' which value lands in which query parameter.
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Most cases share one pattern: write an audit entry unless suppressed. If the tag is
            ' "V", redirect to StrAddPageName; otherwise set the tag and run the matching handler
            ' in place. View and Print skip the "V" check and always run in place.
            Select Case Action
                ' Draft, like Confirm, passes True as the third argument of FnChangeColValues on
                ' its in-place path; every other case passes False.
                Case "F"
                    'Draft 
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        ' The audit entry holds the session unique id, the literal "Screen", the
                        ' user id, the MID value, today's date formatted with
                        ' Global_asax.DateFormat, and an action label. Every case makes this same
                        ' call with its own label.
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    'end of audit trial

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen id with "CALLED" appended, so screen id "12"
                        ' stores "F" under "12CALLED". Session.Add replaces any earlier value
                        ' under that key, so only the latest requested action remains.
                        Session.Add(StrScrId & "CALLED", "F")
                        ' The tag is changed before the two storage calls, so whatever they save
                        ' is read after the switch.
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Redirect with endResponse set to False does not stop the request.
                            ' Execution continues past the Select, so the closing storage calls
                            ' run a second time. With ACR "1", MID "7", SCR "12" and MPT "3", the
                            ' URL is StrAddPageName plus "?ACR=1&MID=7&SCR=12&MPT=3&CHILD=YES".
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            ' Top-level page: the same URL without the CHILD flag.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' Not in the view layer: the draft is processed on this page instead of
                        ' redirecting.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction() ''For Draft Action
                    End If
                ' View never redirects. It sets the tag to "V" and opens the main page layer
                ' directly, and that tag is what sends later actions down the redirect path.
                Case "V"
                    'View or Change Layer
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    'end of audit trial
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction() ''For View or Change Layer
                ' Delete follows the Draft pattern with letter "D" and label "Delete".
                Case "D"
                    'Delete 
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "D" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag is already "D" when ProcDeleteAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction() ''For Delete 
                    End If
                ' Add follows the same pattern with letter "N" and label "Add".
                Case "N"
                    'Add 
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "N" is stored under the screen's CALLED key, replacing any earlier
                        ' letter.
                        Session.Add(StrScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag is "N" before ProcAddAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction() ''For Add 
                    End If
                ' Modify uses letter "M" and label "Modify", and its in-place handler is
                ' ProcEditAction.
                Case "M"
                    'Modify
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "M" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag becomes "M" and the edit handler runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction() ''For Edit 
                    End If
                ' Cancel differs from the other cases. From the view layer, a top-level page
                ' redirects and exits at once. A child page, whether or not the tag was "V", moves
                ' up through ProcBtnUp instead of running the cancel handler.
                Case "Z"
                    'Cancel
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' This runs for both top-level and child pages. On a child page the tag is
                        ' therefore already "Z" when ProcBtnUp runs.
                        Session.Add(StrScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        'Added query string below for the issue of Task No. 4151
                        If IsChildPage = False Then
                            ' This path is reached only when IsChildPage is False, so the URL
                            ' never carries the CHILD flag.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                            ' Exiting skips the closing AsgnEntColintoStorage and
                            ' AsgnDsfldsintoSession, which already ran just above.
                            Exit Function
                        End If
                        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    End If
                    ' A child page never reaches ProcCancelAction; it always goes up through
                    ' ProcBtnUp.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' BtnTriggered is overwritten only after ProcBtnUp returns. If ProcBtnUp
                        ' throws, the earlier session value stays.
                        Session.Item("BtnTriggered") = "BtnUp"
                        ' This exit also skips the closing storage calls. When the tag was "V"
                        ' they already ran above; otherwise nothing is stored on this path.
                        Exit Function
                    Else
                        ' A top-level page not in the view layer gets tag "Z" and runs the cancel
                        ' handler.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction() ''For CancelAction 
                    End If
                ' Confirm, like Draft, passes True to FnChangeColValues on its in-place path.
                Case "C"
                    'Confirm
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "C" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' The tag becomes "C" with the True flag, then ProcConfirmAction runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction() ''For Confirm Actions
                    End If
                ' Approve uses letter "A", but its audit label is "Approval".
                Case "A"
                    'Approve
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "A" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If
                    Else
                        ' In place, the tag is "A" before ProcApprovalAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction() ''For Approve
                    End If
                ' Reject uses letter "R" and label "Reject".
                Case "R"
                    'Reject
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "R" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag is "R" before ProcRejectAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction() ''For Reject Actions
                    End If
                ' Clear changes the tag to "L" only on the redirect path.
                Case "L"
                    'Clear
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' Unlike the other in-place paths, the tag keeps its current value here
                        ' and only ProcClearAction runs.
                        ProcClearAction() ''For ClearAction 
                    End If
                ' Print always runs in place, even from the view layer, and the "P" tag is
                ' temporary. Example: tag "V" on entry saves PreTBAction "V"; the tag is "P"
                ' during printing and "V" again afterwards.
                Case "P"
                    'Print
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    'end of audit trial
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction() ''For Print Actions'
                    ' The restore happens only if ProcPrintAction returns normally. If it throws,
                    ' the Catch rethrows and the tag stays "P".
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                ' History uses letter "H" and label "History".
                Case "H"
                    'Get History
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "H" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag is "H" before ProcGetHistoryAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction() ''For Get History 
                    End If

                ' Draft Records uses letter "G" and label "GetDraft". Draft itself is "F".
                Case "G"
                    'Draft Records
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "G" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag is "G" before ProcGetDraftAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction() ''For Draft Records 
                    End If
                ' Unauthorised Records uses letter "U" and label "GetUnauthorised".
                Case "U"
                    'Unauthorised Records
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "U" is stored under the screen's CALLED key before the redirect.
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' In place, the tag is "U" before ProcGetUnauthorised runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised() ''For UnauthorisedRecords Records 
                    End If
                ' Execute uses letter "E" and label "Execute". Unlike Print, it restores the
                ' earlier tag only on its in-place path.
                Case "E"
                    'Execute
                    'audit trial insertion
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    'end of audit trial
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' "E" is stored under the screen's CALLED key. On this path the tag stays
                        ' "E" and is not restored.
                        Session.Add(StrScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId, False)
                        End If

                    Else
                        ' The tag is "E" only while ProcExecuteAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction() ''For Execute 
                        ' This path runs only when the tag on entry was not "V", so PreTBAction
                        ' holds that earlier letter. For example, "M" before Execute is "M" again
                        ' afterwards. If the handler throws, the tag stays "E".
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If
            End Select

            ' Every case reaches this except the two Cancel exits, including unknown letters. On
            ' redirect paths these calls run for the second time in the same request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' The exception is rethrown unchanged with its original stack trace. Nothing written
            ' earlier in the method is rolled back: the audit entry, session keys and tag change
            ' all stay.
            Throw
        End Try
End Function
#End Region

#End Region

End Class
