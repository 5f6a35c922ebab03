' Dispatches a one-letter toolbar action for this page to the matching Proc routine, writes an
' audit row for it, and keeps the page's "evOprtnTag" column in step with the chosen action. When
' the tag is "V", most actions do not run in place. Instead they save the requested letter in
' Session under the screen id, switch the tag, call AsgnEntColintoStorage and
' AsgnDsfldsintoSession, and redirect to StrAddPageName with the same query values. Otherwise the
' action's own Proc routine runs on this page. Unless a path exits early, both storage calls run
' again after the dispatch.
#Region "Imports"

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTapplicationBlocks.Transactions
Imports WELNONOFRW
Imports TTClasses.TTUtils
Imports TTClasses.TTWeb
Imports System.Web
Imports OM_CustInfo
Imports DAL_CustInfo

#End Region

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page
#Region "ToolBarCall for CBB module"

    ''' <summary>
    ''' Each recognised letter has its own Case below. There is no Case Else, so an unrecognised
    ''' letter only updates ViewState("PreTBAction") and triggers the trailing storage calls.
    ''' Passing blnFrmShowMsg as True suppresses the audit insert in every case and changes nothing
    ''' else.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the current tag before any Case changes it. The Print
            ' path, and Execute when it runs on this page, read it back to restore the tag
            ' afterwards. For example, if the tag is "M" and Action is "P", the tag is "P" during
            ' ProcPrintAction and "M" again afterwards.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Pieces 1 to 4 of the hidden query-string field are read once here and reused
            ' unchanged in every redirect URL as MID, SCR, MPT and ACR. Piece 2 (StrScrId) also
            ' prefixes the Session key that records which action caused a redirect.
            Dim StrMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Every Case reads the tag with FnRtnColValue before changing it, so the "V" tests
            ' below see the mode the page was in when this call began.
            Select Case Action
                Case "F"
                    If (blnFrmShowMsg = False) Then
                        ' Each audit row carries Session UNQID and evUsrId, piece 1 of the hidden
                        ' field, today's date formatted with Global_asax.DateFormat, and a label.
                        ' The label is the only part of the audit call that differs between cases.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' From view mode, Draft is handed off rather than run here. The tag is
                    ' switched, state is stored, and the browser is sent to StrAddPageName, with
                    ' CHILD=YES appended only when IsChildPage is True.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen id followed by "CALLED". For example, if StrScrId
                        ' is "S1", Session("S1CALLED") holds "F".
                        Session.Add(StrScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False stops the redirect from ending the response here.
                            ' Execution continues past the Select, so the trailing storage calls
                            ' still run after the redirect is queued.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument to FnChangeColValues; every other call in this method passes
                        ' False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                ' View never redirects. It always sets the tag to "V" and calls
                ' ProcMainPgOpenAction. Setting "V" here is what sends later actions down their
                ' redirect branches.
                Case "V"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcMainPgOpenAction()
                ' Delete uses the same two-way split as Draft. From view mode it hands off through
                ' a redirect; otherwise it sets the tag and runs ProcDeleteAction in place.
                Case "D"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcDeleteAction()
                    End If
                ' Add, Modify, Confirm, Approval, Reject, History, GetDraft, GetUnauthorised and
                ' Execute repeat this split. Only the saved letter, the audit label and the final
                ' procedure change between them. Any change to the redirect URL has to be made in
                ' every one of these copies.
                Case "N"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcAddAction()
                    End If
                ' Modify on this page runs ProcEditAction after setting the tag to "M".
                Case "M"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcEditAction()
                    End If
                ' Cancel is the one case whose flow depends on IsChildPage even outside view mode.
                ' From view mode on a non-child page it redirects and returns at once, which skips
                ' the trailing storage calls. From view mode on a child page it still switches the
                ' tag and stores state, then continues to the child branch below instead of
                ' redirecting.
                Case "Z"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If ((IsChildPage) = False) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On any child page, Cancel ends by calling ProcBtnUp, setting
                    ' Session("BtnTriggered") to "BtnUp" and exiting. Neither ProcCancelAction nor
                    ' the trailing storage calls run for child pages.
                    If (IsChildPage) = True Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' Only a non-child page outside view mode reaches this point. The tag is set
                    ' to "Z" before ProcCancelAction runs.
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcCancelAction()
                Case "C"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm outside view mode sets the tag with True as the third argument,
                        ' the same as Draft, before calling ProcConfirmAction.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                Case "A"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcApprovalAction()
                    End If
                ' Reject follows the same split: redirect from view mode, otherwise set "R" and
                ' run ProcRejectAction.
                Case "R"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcRejectAction()
                    End If
                ' Clear hands off from view mode like the others. Outside view mode, however, it
                ' calls ProcClearAction without changing the tag, so the tag keeps its previous
                ' letter.
                Case "L"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call ProcClearAction()
                    End If
                ' Print has no view-mode hand-off and always runs on this page, whatever the
                ' current tag.
                Case "P"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcPrintAction()
                    ' Restores the letter saved at the start, so Print leaves the tag as it found
                    ' it, and the trailing storage calls see the restored value. For example, with
                    ' tag "N" and Action "P", the tag is "P" while printing and "N" afterwards.
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                Case "H"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetHistoryAction()
                    End If
                ' GetDraft uses the same split and runs ProcGetDraftAction when the page is not in
                ' view mode.
                Case "G"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetDraftAction()
                    End If
                ' GetUnauthorised uses the same split and runs ProcGetUnauthorised when the page
                ' is not in view mode.
                Case "U"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetUnauthorised()
                    End If
                ' Execute hands off from view mode like the others. Outside view mode it behaves
                ' like Print, restoring the earlier tag after ProcExecuteAction.
                Case "E"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcExecuteAction()
                        ' This restore happens only on the in-place path. The redirect path above
                        ' leaves the tag at "E".
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    End If
            End Select
            ' These calls run after every Case that does not exit early, including the redirect
            ' branches. On those branches, entity columns and dataset fields are therefore stored
            ' a second time, after the tag change.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch
            ' Exceptions from the dispatch or from the called procedures reach the caller
            ' unchanged. Nothing is rolled back, so if a failure happens after FnChangeColValues,
            ' the tag has already changed.
            Throw
        End Try
    End Function
#End Region
End Class
