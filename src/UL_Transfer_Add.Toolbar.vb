' Dispatches a one-letter toolbar command for the UL_Transfer_Add page to its handler routine,
' writing a screen audit record first unless the caller turns it off. The current operation
' letter, read through FnRtnColValue("evOprtnTag"), decides between two paths. When the letter is
' "V", most commands record themselves in session under the screen name plus "CALLED", update the
' tag, save page state and redirect to StrAddPageName with query values rebuilt from
' HdnPageQryStrVal. Otherwise the tag is updated and the matching Proc routine runs in place.
' Every path that reaches the end of the Select saves state again through AsgnEntColintoStorage
' and AsgnDsfldsintoSession.
#Region "Imports"

Imports WELNONO.FRW.TTDropDownList
Imports WELNONO.FRW.Web.TTModalPopup
Imports WELNONO.FRW.Common.AutoCompletion
Imports WELNONO.FRW.Web.AjaxControlToolkit
Imports OM_CustInfo.TextConstants
Imports OM_CustInfo.OMConstants
Imports OM_CustInfo.OMGlobals
Imports DAL_CustInfo.OMDBConstants

#End Region

Partial Class UL_Transfer_Add
    Inherits System.Web.UI.Page

#Region " Fn for Toolbar Actions"

    ''' <summary>
    ''' Action is the one-letter command. When blnFrmShowMsg is True, each case skips its audit
    ''' insert and everything else runs the same. No Return statement is reached, so the function
    ''' yields Nothing. A letter outside the cases below only refreshes PreTBAction and saves state
    ''' again.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Keeps the last character of the operation tag as it was before this command, so
            ' Print and Execute can restore it after their handler runs; for example, a tag ending
            ' in "V" is stored as "V".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            Dim StrCrMnuId As String
            Dim StrCrScrnName As String
            Dim StrCrMPT As String
            Dim StrCrACR As String

            ' Positions 1 to 4 of the hidden query-string value feed the MID, SCR, MPT and ACR
            ' parameters of every redirect below; position 1 is read again as the menu argument of
            ' each audit call.
            StrCrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrCrScrnName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrCrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrCrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Each case has the same shape: an optional audit with its own label, then either the
            ' redirect path (tag "V") or the in-page handler. The notes on individual cases cover
            ' where they differ from this shape.
            Select Case Action
                Case "F"
                    ' The audit row takes the session's UNQID and evUsrId, the menu value and
                    ' today's date formatted with Global_asax.DateFormat; the last argument names
                    ' the command.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' From the "V" state the command does not run here; the add page is requested
                    ' instead, and the session entry tells it which command was chosen.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites any earlier value under the same key, so only the
                        ' latest command for this screen is kept.
                        Session.Add(StrCrScrnName & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Redirect is called with False, so the response is not ended and
                            ' execution goes on; the two save calls after the Select run a second
                            ' time before the redirect is sent. CHILD=YES is appended only when
                            ' IsChildPage is True. Example with Action "F", tag "V" and a child
                            ' page: Session(screen & "CALLED") becomes "F", and the target is
                            ' StrAddPageName?ACR=..&MID=..&SCR=..&MPT=..&SCRTYP=..&CHILD=YES.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft passes True as the third argument of FnChangeColValues; only this
                        ' case and Confirm do so, and every other call passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no redirect branch: it sets the tag to "V" and runs the main page
                ' handler whatever the current tag is.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete follows the common shape: it redirects from "V" with "D" recorded, and
                ' otherwise runs ProcDeleteAction with the tag set to "D".
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Add follows the common shape; its in-page branch runs ProcAddAction with the tag
                ' set to "N".
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Modify records "M" in the CALLED entry when redirecting from "V"; otherwise
                ' ProcEditAction runs with the tag set to "M".
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other redirecting cases. A non-child page redirects and
                ' exits at once, while a child page never redirects and goes back up through
                ' ProcBtnUp instead.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' With tag "V" on a child page, no redirect is issued here. Control falls
                        ' to the child check below with the tag already set to "Z" and state
                        ' already saved.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function leaves before the final save calls; they have already
                            ' run just above the redirect.
                            Exit Function
                        End If
                    End If
                    ' Every child page ends here, whichever branch it came through, and marks
                    ' BtnUp in session. When the tag was not "V", it is left unchanged, and the
                    ' final save calls are skipped.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' Only non-child pages whose tag was not "V" reach the cancel handler.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcCancelAction()
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' As with Draft, Confirm passes True when it updates the tag before its
                        ' handler.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval and Reject below follow the common shape, with handlers
                ' ProcApprovalAction and ProcRejectAction.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Clear in place leaves the operation tag as it was; it is the only
                        ' in-page branch that does not call FnChangeColValues first.
                        ProcClearAction()
                    End If
                ' Print has no redirect branch and always runs in place, with the tag switched to
                ' "P" only while its handler runs.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restores the letter saved in PreTBAction, so the page returns to its earlier
                    ' operation state after printing; for example, tag "M" becomes "P" for
                    ' ProcPrintAction and then "M" again.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ' History follows the common shape; its in-page handler is ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft and GetUnauthorised below follow the common shape; their redirect
                ' branches record "G" and "U" respectively.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Execute follows the common shape on the redirect branch, which leaves the tag at
                ' "E" for the add page.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCrScrnName & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrCrACR & "&MID=" & StrCrMnuId & "&SCR=" & StrCrScrnName & "&MPT=" & StrCrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Only the in-page Execute branch restores the earlier tag, the same way
                        ' as Print.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If
            End Select
            ' Runs after every case that does not exit early, including the redirect branches, so
            ' state is saved again after any handler has changed it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
