' Dispatches a one-letter toolbar code on this page to its handler, writing an audit row first
' unless the caller turns that off. The current evOprtnTag value decides the route. When it is
' "V", the code records the requested action in session under a screen-keyed "CALLED" entry,
' stores the entity columns and dataset fields, and redirects to StrAddPageName with four values
' read from the hidden query-string field. Otherwise it sets evOprtnTag and calls the matching
' Proc handler on this page. Print and Execute hold the new tag only while their handler runs and
' then restore the previous tag saved in ViewState.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.HttpContext
Imports WELNONOFRW

Imports TypeConverter.TTypeConverter
Imports System.Security.Cryptography

Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page


#Region "PRIVATE MEMBERS"

#End Region

#Region "PROPERTIES"

#End Region

#Region "EVENTS"

    ''' <summary>
    ''' Action is one of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other code matches no
    ''' Case and only reaches the two storage calls after the Select. When blnFrmShowMsg is True no
    ''' audit row is written for any code, but the action itself runs the same way. The function
    ''' declares no return type and no path assigns a result, so callers get Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' Right(..., 1) keeps only the last character of the current tag, so a tag of "M" is
            ' saved as "M". P and E write this saved value back after their handlers, so it must
            ' be read before any Case changes the tag.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The hidden field holds the page's query-string values by position. Slot 1 goes to
            ' MID, 2 to SCR, 3 to MPT and 4 to ACR in the redirect URLs below. strScr also
            ' prefixes the session key that carries the requested action to the target page.
            Dim strMid As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            Dim strScr As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim strMpt As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            Dim strAcr As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            '-----------------------------------------------------------
            ' Add Menu Id, Screen Id and Action Id for scurity tracking
            '-----------------------------------------------------------
            Dim strCode = Action
            ' Every Case except V and P follows one pattern: audit first, then either the redirect
            ' route when the current tag is "V" or a direct call to the handler. Each Case writes
            ' this pattern out separately, so a change to it has to be repeated in every Case.
            Select Case strCode
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit call passes the session's UNQID and evUsrId, the literal
                        ' "Screen", hidden-field slot 1, and today's date formatted with
                        ' Global_asax.DateFormat. Only the final label changes from Case to Case.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the page hands the action to StrAddPageName instead of running
                    ' it here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' HttpSessionState.Add replaces any value already stored under this key,
                        ' so the last action requested for a screen wins.
                        Session.Add(strScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Storage and session copies are written before the redirect, so they
                        ' already hold the new tag when the target page loads.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' CHILD=YES is appended only for child pages; the other four parameters
                        ' are the same in both branches.
                        If IsChildPage = True Then
                            ' Passing False to Response.Redirect does not end the request.
                            ' Execution continues through the rest of this function, including the
                            ' storage calls after the Select.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        ' F and C are the only codes that pass True as the third argument of
                        ' FnChangeColValues; every other code uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If


                ' V has no view-mode check. It always sets the tag to "V" and reopens the main
                ' page through ProcMainPgOpenAction, which is how the page returns to view mode.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()


                ' Delete follows the shared pattern, storing "D" as the requested action before
                ' redirecting from view mode.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If


                ' Modify, like Add above, redirects from view mode and otherwise calls its edit
                ' handler directly.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other codes: in view mode only non-child pages redirect,
                ' and child pages never reach ProcCancelAction.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Exit Function skips the trailing storage calls, which have already run
                        ' just above, before the redirect.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                            Exit Function
                        End If
                    End If
                    ' A child page reaches this point in two ways. It comes from view mode after
                    ' the tag and storage are updated above, or from any other mode with the tag
                    ' left unchanged. In both cases ProcBtnUp runs instead of a cancel.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' The marker is set only after ProcBtnUp returns. The early exit below
                        ' means the storage calls after the Select do not run on this path.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page outside view mode sets the tag to "Z" and cancels
                        ' here.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        ' As with F, Confirm passes True to FnChangeColValues before
                        ' ProcConfirmAction runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If


                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        ' Outside view mode, Clear calls ProcClearAction without changing
                        ' evOprtnTag, so the tag keeps its previous value. This sets it apart from
                        ' the other handler branches.
                        ProcClearAction()
                    End If
                ' Print never redirects, whatever the current tag or page type.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the tag saved at the top. For example, printing from "M" sets "P"
                    ' for ProcPrintAction and then returns the tag to "M", so the page stays in
                    ' its earlier mode.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))


                ' History, GetDraft, GetUnauthorised and Execute below all use the shared
                ' redirect-or-handle pattern, each storing its own code in the "CALLED" entry.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMid & "&SCR=" & strScr & "&MPT=" & strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the tag returns to the value saved before the Select once
                        ' ProcExecuteAction finishes. In view mode Execute redirects instead, so
                        ' this line is not reached on that route.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If
            End Select

            ' These calls run after every Case that does not exit early, including the redirect
            ' paths. On those paths they therefore run twice: once before Response.Redirect and
            ' again here.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch

            ' Throw with no operand rethrows the caught exception unchanged, so callers see the
            ' original error and stack trace. The Try adds no handling of its own.
            Throw

        End Try
    End Function


#End Region

#Region "PRIVATE METHODS"

#End Region

End Class
