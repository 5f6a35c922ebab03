' Runs one toolbar command for the bill updation page, chosen by a one-letter action code. Before
' the Select, the last character of the current evOprtnTag is saved in ViewState("PreTBAction"),
' and four values are read from HdnPageQryStrVal to rebuild the query string. For most actions,
' the page first tests whether it is in view mode (tag "V"). In view mode it records the action in
' Session under the screen value plus "CALLED", saves its state and redirects to StrAddPageName.
' Otherwise it sets the tag and calls that action's Proc handler. Every path that reaches the end
' of the Select saves state again through AsgnEntColintoStorage and AsgnDsfldsintoSession.
Imports System.Security
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports DAL_CustInfo.DAL_CustInfo
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTGlobalVariables.Global

Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page

#Region "Control Specific Functions"
    ''' <summary>
    ''' Action is a single letter (F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E). Passing
    ''' blnFrmShowMsg = True skips only the objAudTrl.FnCallFrmUIInsertAudit call in each branch;
    ''' the tag changes, redirects and handlers still run as usual.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            'This Function will call the applicable event at event base layer depending upon the tool bar images clicked.
            'The Tool Bar Image Button Name and evRaiseEvent Pass thru Query String (Mod Param 1) in NavigateURL Should be same ie. A or R or N or M or V

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' The tag is captured here, before any branch overwrites it, so Print and Execute can
            ' put it back afterwards. Only the last character is kept. For example, if the tag is
            ' "V" when Print is clicked, the tag becomes "P" for ProcPrintAction and is then set
            ' back to "V".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Hidden-field positions 1 to 4 are read once and reused in every redirect URL as MID,
            ' SCR, MPT and ACR. Position 1 is also read again as the fourth argument of each audit
            ' call.
            Dim hdnMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' hdnScr also prefixes the Session key that tells the target page which action started
            ' the redirect. For example, a screen value of "S01" with Delete stores "D" under
            ' "S01CALLED".
            Dim hdnScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim hdnMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim hdnACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' A letter that matches no Case changes nothing inside the Select. In that case only
            ' the two storage calls after End Select run.
            Select Case Action
                Case "F"    'Draft
                    If blnFrmShowMsg = False Then
                        ' The audit call receives a label for the action ("Draft" here) and
                        ' today's date, formatted with Global_asax.DateFormat.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' A page in view mode does not run Draft itself. It hands the action to the
                    ' add page through Session and a redirect, and that page is expected to act on
                    ' the "CALLED" value.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' HttpSessionState.Add replaces any value already stored under the same
                        ' key. So repeated clicks leave only the latest action letter for this
                        ' screen.
                        Session.Add(hdnScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' State is saved before the redirect so the page loaded next can read the
                        ' entity columns and dataset fields back from storage and Session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Child pages add CHILD=YES so the target keeps its child-page
                            ' behaviour. Because the second argument of Redirect is False, the
                            ' response is not ended. Execution continues past End Select, and the
                            ' two storage calls run a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only actions that pass True as the third
                        ' argument to FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode redirect branch. It always sets the tag to "V" and reopens
                ' the main page through ProcMainPgOpenAction.
                Case "V"    'View
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"    'Delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete follows the same two-way pattern as Draft: redirect with "D" when in
                    ' view mode, otherwise set the tag and call ProcDeleteAction directly.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"    'Add
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add in view mode redirects with "N". Otherwise the tag becomes "N" and
                    ' ProcAddAction prepares the page for a new entry.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"    'Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify in view mode redirects with "M". Otherwise the tag becomes "M" before
                    ' ProcEditAction runs, so that handler sees the modify tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel is the only branch with its own exits, so its order of steps matters. In
                ' view mode on a main page, it redirects and leaves at once. On a child page,
                ' whatever the mode, it calls ProcBtnUp and leaves. Only a main page not in view
                ' mode reaches ProcCancelAction.
                Case "Z"    'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' The test here is the reverse of the other branches: only a main page
                        ' redirects. A child page in view mode still records "Z", changes the tag
                        ' and saves state, then falls through to the ProcBtnUp path below instead
                        ' of redirecting.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                            ' Leaving here skips the storage calls after End Select. They already
                            ' ran just before the redirect.
                            Exit Function
                        End If
                    End If
                    ' On a child page, Cancel behaves like pressing the Up button.
                    ' Session("BtnTriggered") = "BtnUp" marks that the Up path was taken. The
                    ' early exit skips the final storage calls, so the tag set earlier stays only
                    ' in whatever state was stored before.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' This line runs only when the tag was not "V", because the view-mode
                        ' main-page case has already exited.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"    'Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        ' Confirm outside view mode uses the same three-argument tag change as
                        ' Draft before calling ProcConfirmAction.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"    'Approval
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval in view mode redirects with "A". Otherwise the tag becomes "A" and
                    ' ProcApprovalAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"    'Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject mirrors Approval: redirect with "R" in view mode, otherwise set the
                    ' tag and call ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"    'Clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear changes the tag only on the view-mode redirect path. On the direct
                    ' path, ProcClearAction runs with the previous tag unchanged.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print never redirects and never leaves the tag at "P". The tag is set only while
                ' ProcPrintAction runs, then restored from PreTBAction, even when the page was in
                ' view mode.
                Case "P"    'Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The restored value is the single character saved earlier. The storage calls
                    ' after End Select then save this restored tag.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H"    'GetHistory
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History in view mode redirects with "H". Otherwise the tag is "H" while
                    ' ProcGetHistoryAction runs, and it is not restored afterwards.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"    'Get Draft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' Get Draft in view mode redirects with "G". Otherwise the tag becomes "G" and
                    ' ProcGetDraftAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"    'Get UnAuthorised
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' Get Unauthorised in view mode redirects with "U". Otherwise the tag becomes
                    ' "U" and ProcGetUnauthorised runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'FromMainPage
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False) 'FromMainPage
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"    'Execute
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute redirects in view mode like the other actions. Outside view mode it
                    ' works like Print: the tag is "E" only while ProcExecuteAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(hdnScr & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & hdnACR & "&MID=" & hdnMID & "&SCR=" & hdnScr & "&MPT=" & hdnMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' This puts back the tag captured before the Select, so after Execute the
                        ' page returns to the mode it was in.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If
            End Select
            ' Every path that reaches here saves the final tag and field values, including
            ' branches that already saved before a non-ending redirect. Only the Cancel exits skip
            ' this step.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' The bare Throw rethrows the original exception unchanged. Any failure from a
            ' handler, the audit call or a redirect reaches the caller, and the remaining storage
            ' calls are skipped.
            Throw
        End Try
    End Function
#End Region

End Class
