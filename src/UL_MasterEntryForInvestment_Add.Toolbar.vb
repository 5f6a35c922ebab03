' Toolbar clicks on this page are routed by a single action letter through one dispatcher that
' writes an audit entry, updates the "evOprtnTag" column value and either runs a matching Proc
' handler in place or, when the tag currently reads "V", stores the chosen letter in session and
' redirects to the add page. Before any redirect and again after the dispatch, entered values and
' dataset fields are copied out through AsgnEntColintoStorage and AsgnDsfldsintoSession. ViewState
' "PreTBAction" keeps the tag letter seen on entry so the print and execute paths can put it back
' afterwards.
Imports TTUtils.CV
Imports System.Web.UI
Imports DAL_CustInfo
Imports TTDateWeb.CWebDate
Imports TTDateWeb.WebDynamics
Imports WELNONOFRW
Imports System.Web.UI.WebControls
Imports OM_CustInfo

Partial Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page
#Region "Action Button Click Events"
#Region "Main Action Button Invoke Methods"
    ''' <summary>
    ''' Action is one letter out of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E; any other letter
    ''' matches no Case, so only the two storage calls after End Select run. When blnFrmShowMsg is
    ''' True every audit insert below is skipped while the rest of each path runs unchanged. Before
    ''' any case alters the tag, the last character of "evOprtnTag" is saved into ViewState
    ''' "PreTBAction", so a tag of "M" on entry leaves "M" there for the print and execute paths to
    ''' restore.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            '---------------------------------------------------------------------------------------------------------------------------------------------
            'PURPOSE Private Function has been implemented for dispatching all the actions in the Toolbar
            '---------------------------------------------------------------------------------------------------------------------------------------------
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            '---------------------------------------------------------------------------------------------------------------------------------------------
            'End of The Code
            '---------------------------------------------------------------------------------------------------------------------------------------------
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' These are pieces 1 to 4 of the packed hidden field HdnPageQryStrVal as split by
            ' FnRetPageHdnVal; every redirect below sends them back as MID, SCR, MPT and ACR, and
            ' StrScrCd also prefixes the session key ending in "CALLED".
            Dim StrMNPT, StrScrCd, strACRVal, strMNID As String
            strMNID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrCd = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMNPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACRVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Most cases share one pattern: an optional audit row, then a hand-off by redirect if
            ' the tag is "V", otherwise a tag change and an in-place handler call. V and P have no
            ' hand-off branch, Z handles child pages on its own, and L leaves the tag as it was on
            ' its in-place path.
            Select Case Action
                Case "F"
                    If Not blnFrmShowMsg Then
                        ' Each audit row gets the session unique id, the literal "Screen", the
                        ' session user id, piece 1 of the hidden value, today's date formatted
                        ' with Global_asax.DateFormat and a label for the action, here "Draft";
                        ' every case repeats this call with its own label.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' "V" is the tag the View case sets, so this branch runs while the page is in
                    ' that mode; the Draft handler is not called here, and instead the letter is
                    ' parked in session and the add page is requested fresh.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces an earlier value under the same key, so only the
                        ' latest letter per screen code is kept.
                        Session.Add(StrScrCd & "CALLED", "F")
                        Call FnChangeColValues("evOprtnTag", Action)
                        ' The entered values and dataset fields are copied out before redirecting
                        ' because the redirected request is served by a new page instance that
                        ' does not receive this postback's control state.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' IsChildPage only decides whether "&CHILD=YES" is appended to a URL
                        ' otherwise built the same way from StrAddPageName, the four hidden-field
                        ' pieces and StrScrType.
                        If IsChildPage Then
                            ' With False as the second argument Response.Redirect does not end the
                            ' response, so execution carries on past End Select and the two
                            ' storage calls run a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            ' Because the response is not ended, no ThreadAbortException is raised
                            ' here, so the Catch below never sees a redirect.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft passes an extra True to FnChangeColValues, as Confirm does; every
                        ' other case calls it with two arguments.
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' View never redirects: it always sets the tag to "V", the value the other
                    ' cases test before choosing their redirect branch, and then opens the main
                    ' page content.
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()
                Case "D"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete follows the same hand-off as Draft, storing "D" under the screen key
                    ' before redirecting.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "D")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add from view mode hands off with "N" in session; otherwise the tag becomes
                    ' "N" and ProcAddAction runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "N")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify follows the same two-way split, storing "M" for the hand-off or
                    ' running ProcEditAction in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "M")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If
                Case "Z"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' From view mode on a non-child page Cancel redirects and Exit Function skips
                    ' the trailing storage calls, which have just run above. On a child page there
                    ' is no redirect here, so control falls through to the child-page step below
                    ' with the tag already set to "Z".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "Z")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page Cancel always ends in ProcBtnUp with session "BtnTriggered"
                    ' set to "BtnUp" and returns without the trailing storage calls; the tag is
                    ' changed to "Z" only when it read "V" on entry.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page that is not in view mode reaches ProcCancelAction.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If
                Case "C"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "C")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm, like Draft, passes True as the third argument when setting the
                        ' tag.
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval and Reject below use the common hand-off, storing "A" or "R" under
                    ' the screen key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "A")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "R")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "L")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' This in-place path makes no FnChangeColValues call, so the tag keeps
                        ' whatever letter it had on entry while ProcClearAction runs.
                        Call ProcClearAction()
                    End If
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print has no hand-off branch, so it runs in place even when the page is in
                    ' view mode.
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    ' The entry tag is written back from ViewState: entering with "V" gives "V"
                    ' saved, "P" during ProcPrintAction, then "V" again, so printing leaves the
                    ' page mode as it was.
                    Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History, GetDraft and GetUnauthorised below all take the common pattern,
                    ' storing "H", "G" or "U" for the hand-off.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "H")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "G")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "U")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()

                        ' The child-page choice here matches the other hand-offs: only the
                        ' "&CHILD=YES" suffix differs.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If
                Case "E"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCd & "CALLED", "E")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRVal & "&MID=" & strMNID & "&SCR=" & StrScrCd & "&MPT=" & StrMNPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Execute sets the tag to "E" only for the length of ProcExecuteAction and
                        ' then restores the entry letter; from view mode it hands off like the
                        ' other actions and does not restore anything.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            '-----------------------------------------------------------------------------------------
            'Call to Assign the value entered to storageuserobj
            '-----------------------------------------------------------------------------------------
            Call AsgnEntColintoStorage()
            '-----------------------------------------------------------------------------------------
            'Call to Assign the value entered to Dataset Table 0 fields
            '-----------------------------------------------------------------------------------------
            Call AsgnDsfldsintoSession()
            '-----------------------------------------------------------------------------------------
            'End of The Code
            '-----------------------------------------------------------------------------------------
        Catch ex As Exception
            ' Throw rethrows the caught exception with its original stack trace, so failures from
            ' handlers, audit inserts and storage calls reach the caller unchanged and nothing is
            ' logged here.
            Throw
        End Try

    End Function
#End Region
#End Region

End Class
