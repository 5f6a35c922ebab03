' Dispatches toolbar commands given as one-letter action codes. For each command it writes an
' audit entry and then either runs a matching Proc routine on the current request or, when the
' page is in view mode, records the action in session and requests the add page again. Every
' branch works on the same shared state: the evOprtnTag column value, the ViewState key
' PreTBAction, session entries keyed by screen code plus CALLED, and the hidden query-string
' field. The previous tag is captured before any branch runs, so Print and Execute can put it back
' afterwards. The entity collections and dataset fields are copied into session at the end of each
' call unless an Abort path exits early.
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTClasses
Imports WELNONOFRW.FRW
Imports OM_CustInfo
Imports DAL_CustInfo
Imports TTDtSet


Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

#Region "FnToolbarActions"
    ''' <summary>
    ''' Action is expected to be one of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other
    ''' letter matches no case, so only PreTBAction and the final session copy are updated. Passing
    ''' True for blnFrmShowMsg suppresses the audit entry in every branch and leaves the rest of the
    ''' branch unchanged. No return value is assigned, so callers receive Nothing, and any exception
    ''' is passed back to them.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If (Not (blnFrmShowMsg)) And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Only the last character of evOprtnTag is kept. For example, a tag ending in M stores
            ' M here, and Print or Execute writes that M back after running, so the page resumes
            ' the mode it had before the one-off command.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' FnRetPageHdnVal reads positions 1 to 4 of the hidden field. They are reused
            ' unchanged as the MID, SCR, MPT and ACR query parameters whenever a branch reloads
            ' the add page. The menu ID at position 1 is also sent with every audit entry.
            Dim strMID As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1) '"Menu ID"
            Dim strEvScrCde As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) '"Screen Code"
            Dim strEvMptyp As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3) '"Main/Page Type"
            Dim strACR As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) '"Created Record"

            ' Most branches follow one pattern: audit, then test whether the current tag is V. In
            ' view mode the action is recorded in session, the tag is switched, storage is
            ' refreshed and the add page is requested again. Otherwise the tag is switched and the
            ' matching Proc routine runs on this request.
            Select Case Action

                Case "F" '"Draft"

                    ' The audit row carries the unique session id, the user id, the menu ID,
                    ' today's date formatted with Global_asax.DateFormat, and a label naming the
                    ' command.
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        'Since the record is being reopened by the user which was in draft mode,saved newly,
                        'mark the session to be 'F' so that it can be pick is subsequent screens 
                        Session.Add(strEvScrCde & "CALLED", "F")

                        ' The tag must be switched before AsgnEntColintoStorage and
                        ' AsgnDsfldsintoSession run, so the stored collections already carry the
                        ' new operation when the redirected request reads them.
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            ' Redirect is called with endResponse False, so the request is not
                            ' ended here. Control leaves the Select, and the storage calls after
                            ' it run again on this request. The CHILD=YES flag keeps the reloaded
                            ' page in child mode.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If

                    Else
                        ' On this direct path Draft passes True as the third argument to
                        ' FnChangeColValues, as Confirm does; the other actions pass only two
                        ' arguments.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                Case "V" '"View"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    ' View never redirects. It switches the tag and calls ProcMainPgOpenAction
                    ' directly, whatever the current mode.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D" '"Delete"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    'Since the underlying command is always an [ADD] one, it may be required that 
                    'the user would like to delete a record that has just been saved in some previous
                    'visit of the page during the same session. In this situation, this record will have
                    'both an "ADD" as well as "DELETE log in audit trial. Hence, we are not deleting any
                    'records from audit trial at this point of time, so that a record of the same is available.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' HttpSessionState.Add overwrites an existing key, so only the latest
                        ' command for this screen code is kept under its CALLED entry.
                        Session.Add(strEvScrCde & "CALLED", "D")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N" '"Add"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' The session key is the screen code with CALLED appended. For a screen
                        ' code of X1, the entry is X1CALLED and holds N.
                        Session.Add(strEvScrCde & "CALLED", "N")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                Case "M" '"Modify"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "M")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Modify follows the shared pattern: from view mode it reloads the add
                        ' page with M recorded, otherwise it runs ProcEditAction immediately.
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                Case "Z" '"Abort"

                    ' The audit label for Abort is Cancel, not Abort.
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    'On cancel if the record has been called from other source then it can directly go to the opner screen
                    'from where it has been called else the following event occurs
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "Z")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Abort differs from the other view-mode paths. Only a page that is not a
                        ' child redirects here, and it exits at once, so the storage calls at the
                        ' end of the function are skipped on that path.
                        If (Not IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                            Exit Function
                        End If
                    End If

                    ' A child page goes back through ProcBtnUp, whether or not it was in view
                    ' mode. It marks BtnTriggered as BtnUp in session and exits without the final
                    ' storage calls. A child page that arrived from view mode has already been
                    ' stored above.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' A main page outside view mode switches the tag to Z and cancels through
                        ' ProcCancelAction, then falls through to the final storage calls.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If


                Case "C" '"Confirm"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "C")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        ' Like Draft, Confirm passes True as the third argument on its direct
                        ' path.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If


                Case "A" '"Approval"
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "A")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Approval reloads the add page with A recorded when in view mode;
                        ' otherwise ProcApprovalAction runs on this request.
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R" '"Reject"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "R")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Reject mirrors Approval: R is stored in session in view mode, and
                        ' ProcRejectAction runs on the direct path.
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                Case "L" '"Clear"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "L")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        ' Outside view mode, Clear leaves evOprtnTag as it was and only calls
                        ' ProcClearAction, so the page stays in its current operation.
                        ProcClearAction()
                    End If


                Case "P" '"Print"
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    'Do not change the parameter passed to FnChangeColValues, So that the current
                    'operation action of the page remains the same
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The restore uses the single character saved at the top of the call. Print
                    ' runs on this request in every mode and never checks for view mode or
                    ' redirects.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H" '"GetHistory"

                    ' The audit label here is History rather than the case name GetHistory.
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strEvScrCde & "CALLED", "H")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"   '"GetDraft"
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "G")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' GetDraft follows the shared pattern: it stores G in session in view mode
                        ' and calls ProcGetDraftAction otherwise.
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U" ' Get Unauthorised 

                    ' The audit label is GetUnauthorised, and the direct path calls
                    ' ProcGetUnauthorised.
                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "U")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E" '"Execute"

                    If Not (blnFrmShowMsg) Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strEvScrCde & "CALLED", "E")


                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strEvScrCde & "&MPT=" & strEvMptyp, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Execute restores the saved tag only on its direct path. In view mode the
                        ' tag stays E for the redirected request.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' These calls run after every branch except the two Abort exits, including after a
            ' redirect has been issued. Session therefore holds the collections as the branch left
            ' them, even when the user navigates back in the browser.
            AsgnEntColintoStorage() 'Assigning Coll values to session (Entcol,Updtcol) to avoid any Browser back action
            AsgnDsfldsintoSession()

        Catch
            ' Throw with no argument rethrows the caught exception with its original stack trace,
            ' so handling and any message are left to the caller.
            Throw
        End Try
    End Function
#End Region

End Class
