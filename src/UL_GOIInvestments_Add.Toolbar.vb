' Dispatches one-letter toolbar action codes for this page to their handlers. Each call writes an
' audit entry, unless blnFrmShowMsg is set, and then takes one of two paths. If the current
' operation tag is "V", it records the action in session, stores page state and redirects to
' StrAddPageName. Otherwise it sets the operation tag and calls the matching Proc routine. The
' query-string parts for the redirect come from positions 1 to 4 of the HdnPageQryStrVal hidden
' field. The entity columns and dataset fields are stored again after the Select, except where the
' "Z" case exits early.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports OL_CustInfo
Imports DAL_CustInfo
Imports TTDataAccess.clsGeneralL
Imports TTDataAccess.clsDBO
Imports TTDateWeb.clsDateToText
Imports TTDateWeb.clsDateValidator
Imports TTtext


Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page
#Region "Controler Method Section"

#Region "Declartion Area"

#Region "Function Tool Bar Action Division"
    ''' <summary>
    ''' Action is the toolbar code: F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. blnFrmShowMsg
    ''' only suppresses the FnCallFrmUIInsertAudit call in each case, so re-entry from message
    ''' handling runs the same branch without a second audit row.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If (Not blnFrmShowMsg And Microsoft.VisualBasic.Right(Me.FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If

            ' Captures the last character of the current operation tag before any case changes it.
            ' The "P" case and the non-view "E" branch write it back after their handler, so the
            ' tag returns to its earlier value; for example "M" becomes "P" during printing and
            ' then "M" again.
            Me.ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden value are menu id, previous screen id, MPT id and
            ' ACR. They are read once here and reused in every redirect URL below; the audit calls
            ' read position 1 again instead of using StrMenuId.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrPreScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPTId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An Action that matches no case runs no handler and no audit, and falls straight
            ' through to the storage calls after End Select.
            Select Case Action

                Case "F"

                    ' Every case audits with the same arguments except the final label, here
                    ' "Draft", so the audit trail records which toolbar button was used.
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the action is not processed on this page: it is handed to the
                    ' add page through session plus a redirect; in any other mode the draft
                    ' handler runs here.
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        ' The session key joins the previous screen id with "CALLED"; for a screen
                        ' id "S12" the key is "S12CALLED" holding "F", which is how the next page
                        ' learns which button was pressed.
                        Session.Add(StrPreScrId & "CALLED", "F")

                        ' The tag is changed before AsgnEntColintoStorage and
                        ' AsgnDsfldsintoSession, so the stored values already carry the new action
                        ' when the redirected page reads them; swapping these lines would store
                        ' the old "V".
                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        ' Child pages add CHILD=YES to the query string; otherwise the URL is
                        ' identical.
                        If Me.IsChildPage Then
                            ' Passing False as the second argument means the response is not
                            ' ended, so the rest of this function, including the storage calls
                            ' after End Select, still runs before the redirect is sent.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' Unlike most cases, this one passes True as the third argument of
                        ' FnChangeColValues, as does the "C" case.
                        Me.FnChangeColValues("evOprtnTag", Action, True) 'Added for Action Messaging
                        Me.ProcDraftAction()
                    End If


                ' View has no view-mode redirect: it always sets the tag to "V" and reopens the
                ' main page through ProcMainPgOpenAction.
                Case "V"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    Me.FnChangeColValues("evOprtnTag", Action)
                    Me.ProcMainPgOpenAction()

                ' Delete follows the same view-mode-redirect or local-handler pattern as Draft,
                ' with ProcDeleteAction as the local handler.
                Case "D"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "D")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcDeleteAction()
                    End If

                ' Add uses the same pattern; session receives "N" in view mode, otherwise
                ' ProcAddAction runs with the tag set to "N".
                Case "N"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "N")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcAddAction()
                    End If

                ' Modify uses the same pattern with ProcEditAction.
                Case "M"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "M")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcEditAction()
                    End If
                ' Cancel differs from the other cases: its redirect happens only for non-child
                ' pages, and child pages always leave through ProcBtnUp whatever the current tag.
                Case "Z"

                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If (Me.FnRtnColValue("evOprtnTag") = "V") Then

                        Session.Add(StrPreScrId & "CALLED", "Z")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        ' A child page in view mode still gets the session entry and the stored
                        ' "Z" tag above, but it is not redirected; it continues to the ProcBtnUp
                        ' branch below.
                        If (Not Me.IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function skips the storage calls after End Select; they already
                            ' ran two lines earlier for this path.
                            Exit Function
                        End If

                    End If

                    ' This branch is reached either from view mode on a child page or from any
                    ' other mode on a child page.
                    If Me.IsChildPage Then
                        Me.ProcBtnUp()

                        ' BtnTriggered is set only after ProcBtnUp returns, so code inside
                        ' ProcBtnUp sees the value left by the previous request.
                        Session("BtnTriggered") = "BtnUp"
                        ' Leaving here skips the final AsgnEntColintoStorage and
                        ' AsgnDsfldsintoSession, so a child-page cancel outside view mode stores
                        ' nothing in this function.
                        Exit Function
                    Else

                        ' Only non-child pages outside view mode get the tag set to "Z" and
                        ' ProcCancelAction run locally.
                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcCancelAction()
                    End If

                ' Confirm uses the same redirect pattern, and like Draft passes True to
                ' FnChangeColValues before ProcConfirmAction.
                Case "C"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "C")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action, True) 'Added for Action Messaging
                        Me.ProcConfirmAction()

                    End If

                ' Approval follows the shared pattern, with ProcApprovalAction run locally outside
                ' view mode.
                Case "A"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "A")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcApprovalAction()

                    End If

                ' Reject follows the shared pattern, with ProcRejectAction as its local handler.
                Case "R"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "R")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcRejectAction()

                    End If

                ' Clear sets the tag only on the view-mode path; outside view mode ProcClearAction
                ' runs with the operation tag unchanged.
                Case "L"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "L")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.ProcClearAction()
                    End If

                ' Print has no view-mode redirect and always runs locally.
                Case "P"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    Me.FnChangeColValues("evOprtnTag", Action)
                    Me.ProcPrintAction()
                    ' The tag is restored from the ViewState value saved at the top, so printing
                    ' does not leave "P" as the current operation for later audits or actions.
                    Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction")) 'Added for not to call the same id in Audit

                ' History uses the shared pattern, with ProcGetHistoryAction as its local handler.
                Case "H"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "H")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcGetHistoryAction()


                    End If

                ' GetDraft uses the shared pattern, with ProcGetDraftAction as its local handler.
                Case "G"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "G")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcGetDraftAction()


                    End If

                ' GetUnauthorised uses the shared pattern, with ProcGetUnauthorised as its local
                ' handler.
                Case "U"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "U")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcGetUnauthorised()


                    End If

                ' Execute follows the shared pattern, but outside view mode it restores the
                ' earlier tag after ProcExecuteAction, as Print does.
                Case "E"
                    If (Not blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If Me.FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrPreScrId & "CALLED", "E")

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.AsgnEntColintoStorage()
                        Me.AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrPreScrId & "&MPT=" & StrMPTId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Me.FnChangeColValues("evOprtnTag", Action)
                        Me.ProcExecuteAction()
                        Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction")) 'Added for not to call the same id in Audit
                    End If
            End Select
            ' Runs after every case except the "Z" paths that exit early. On redirect paths this
            ' is the second store in the same request, and it captures whatever the handlers
            ' changed.
            Me.AsgnEntColintoStorage()
            Me.AsgnDsfldsintoSession()
        Catch
            Throw

        End Try
    End Function
#End Region

#End Region

#End Region
End Class
