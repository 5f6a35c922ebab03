' Routes one toolbar action code for this page to the handler for that action, after writing an
' audit row named for the action unless blnFrmShowMsg is True. The current operation is read from
' and written to the "evOprtnTag" column through FnRtnColValue and FnChangeColValues, and its last
' character is kept in ViewState("PreTBAction") before anything changes. When the tag is "V", most
' actions do not run in place: they record the requested code in Session, save the entry columns
' and dataset fields, and redirect to StrAddPageName with the hidden-field values rebuilt into the
' query string. Otherwise the matching Proc...Action method runs on this request. Entry columns
' and dataset fields are stored again at the end, except where a branch exits early.
Imports System
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports System.Web.UI
Imports OBJCustInfo

Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

#Region "Procedures FUNCTIONS "
    ''' <summary>
    ''' Action is a single-letter code matched by the Select below. A code with no Case runs no
    ''' handler but still reaches the final storage calls. When blnFrmShowMsg is True, no audit row
    ''' is written for any action; routing is otherwise the same. Exceptions from any handler reach
    ''' the caller unchanged.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try            

            If Not blnFrmShowMsg And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Only the last character of the tag is kept, and it is taken before any Case changes
            ' the tag. Print and Execute read it back to restore the operation after their handler
            ' runs.
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of HdnPageQryStrVal are read once and reused in every redirect as
            ' MID, SCR, MPT and ACR. Position 1 is also read again for each audit call, and strSCR
            ' prefixes the Session key that carries the requested action across the redirect.
            Dim strM_ID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strSCR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMP_T = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            Dim strACRN = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)


            ' Most cases share one shape: an audit row with its own label, then either the
            ' view-mode redirect or the tag change plus handler. V and P never redirect, Z has its
            ' own child-page exits, and L and P handle the tag differently.
            Select Case Action
                Case "F"
                    ' The audit row carries only today's date, formatted with
                    ' Global_asax.DateFormat, so the time of day is not recorded.
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' The redirect happens only when the page is currently in view mode. From any
                    ' other mode, Draft runs in place through ProcDraftAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is strSCR plus "CALLED", so with strSCR = "TRF" the key is
                        ' "TRFCALLED" and it holds "F". Session.Add replaces an earlier value
                        ' under the same key, so only the latest request is kept.
                        Session.Add(strSCR + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag is changed before storage, so the stored state already carries
                        ' the new operation when the add page loads it.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Only Draft and Confirm pass True as the third argument to
                        ' FnChangeColValues. Every other case uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It always sets the tag to "V" and calls
                ' ProcMainPgOpenAction, which is how the page returns to the mode that the other
                ' cases test for.
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                ' Delete follows the shared shape, with the audit label "Delete" and
                ' ProcDeleteAction when it is not in view mode.
                Case "D"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                ' Add follows the shared shape, with the audit label "Add" and ProcAddAction.
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' Modify follows the shared shape, with the audit label "Modify" and
                ' ProcEditAction.
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel branches on IsChildPage, unlike the other cases. A non-child page in view
                ' mode redirects. A child page always goes through ProcBtnUp, even after the
                ' view-mode storage has run.
                Case "Z"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page the tag is left as it was, unless the view-mode block above
                    ' already set it to "Z". "BtnTriggered" records which path ran for later
                    ' requests to read.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        ' This exit also skips the final storage, so any tag change made here is
                        ' not stored again on this request.
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()

                    End If
                ' Confirm follows the shared shape, with the audit label "Confirm", but it sets
                ' the tag with the extra True argument before ProcConfirmAction.
                Case "C"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval follows the shared shape, with the audit label "Approval" and
                ' ProcApprovalAction.
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                ' Reject follows the shared shape, with the audit label "Reject" and
                ' ProcRejectAction.
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear redirects like the other cases when the page is in view mode.
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag is not changed before ProcClearAction runs, so
                        ' the page keeps its current operation, for example "M" while editing.
                        ProcClearAction()
                    End If
                ' Print never redirects. The tag is "P" only while ProcPrintAction runs.
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The tag is restored from the saved last character. If the tag was "M" before
                    ' printing, it becomes "P" during the print and "M" again afterwards.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' History follows the shared shape, with the audit label "History" and
                ' ProcGetHistoryAction.
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft follows the shared shape, with the audit label "GetDraft" and
                ' ProcGetDraftAction.
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' GetUnauthorised follows the shared shape, with the audit label "GetUnauthorised"
                ' and ProcGetUnauthorised.
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects from view mode like the other cases. In place, it behaves like
                ' Print and puts the previous tag back after its handler.
                Case "E"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACRN + "&MID=" + strM_ID + "&SCR=" + strSCR + "&MPT=" + strMP_T + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' The restore runs only on the in-place path, so from view mode the stored
                        ' and redirected tag stays "E".
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' Runs after every case that reaches the end of the Select, including those that
            ' redirected, so the tag a handler left behind is the one that is stored. Only the
            ' Cancel exits skip it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        Finally
        End Try

    End Function
#End Region


End Class
