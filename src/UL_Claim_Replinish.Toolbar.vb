' Dispatches the UL_Claim_Replinish page's toolbar commands, each given as a single-letter action
' code. FnToolbarActions first writes an audit entry for the action. If the screen's operation tag
' "evOprtnTag" currently reads V, it records the action in session, saves entity columns and
' dataset fields, and redirects to the page named by StrAddPageName, carrying the menu, screen,
' path and ACR values in the query string. Otherwise it sets the tag to the action and runs the
' matching Proc handler on the current page. The operation tag is the state every branch reads and
' updates; the last character of its prior value is kept in ViewState so the print and execute
' branches can put it back. Storage and session copies are refreshed after the dispatch on every
' normal path except the Exit Try exits of the cancel branch.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports System.Web.UI.DataVisualization.Charting
Imports WELNONO.OM_Utility
Imports WELNONO.DAL_Utility
Imports WELNONO.UTY
Imports System.Web.Services
Imports WELNONO.BO_LON


Partial Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is the toolbar code to run, and passing True for blnFrmShowMsg suppresses the audit
    ''' insert in every branch. An Action with no matching Case runs no handler and only reaches the
    ''' closing storage calls. Any exception from a handler or helper is rethrown to the caller.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            If ((Not blnFrmShowMsg) And Right(FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If
            ' Only the last character of the tag is saved, and it is read before any branch
            ' changes the tag, so it holds the mode the page was in when the button was pressed;
            ' the print and execute branches write it back afterwards.
            ViewState.Item("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            Dim Mmenu, Mscreen, Mpath, Macr As String
            ' These are positions 1 to 4 of HdnPageQryStrVal as returned by FnRetPageHdnVal; they
            ' are reused unchanged as the MID, SCR, MPT and ACR parameters of every redirect, and
            ' Mscreen also prefixes the session key set below.
            Mmenu = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Mscreen = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Mpath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Macr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case Action

                ' Draft: in view mode the request is handed to the add page; otherwise the tag is
                ' set with True as the third argument, which only this branch and the confirm
                ' branch pass, before ProcDraftAction runs in place.
                Case "F"
                    ' The audit row gets the session's unique id and user id, the menu value from
                    ' position 1, today's date formatted with Global_asax.DateFormat, and a label
                    ' naming the action; each branch passes its own label.
                    If (Not blnFrmShowMsg) Then _
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' The V test reads the tag before this branch changes it, so it reflects the
                    ' mode left by the previous action; the same test opens every branch except
                    ' view and print.
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        ' Session.Add replaces an existing entry under the same key, so for a
                        ' screen code of S1 the key S1CALLED holds only the latest action chosen
                        ' from view mode, here F.
                        Session.Add(Mscreen & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Entity columns and dataset fields are pushed to storage and session
                        ' before the redirect so the target page can read them; they are written
                        ' again after End Select because the redirect does not stop execution.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False to Response.Redirect leaves the request running, so
                            ' control continues past End Select to the closing storage calls
                            ' instead of ending with a ThreadAbortException; CHILD=YES is appended
                            ' only when IsChildPage is True.
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        ' Outside view mode the draft is processed on the current page with no
                        ' redirect.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View always runs in place, with no view-mode test, and sets the tag to V before
                ' ProcMainPgOpenAction; that V is what sends later toolbar actions down their
                ' redirect path.
                Case "V"
                    If (Not blnFrmShowMsg) Then _
                          objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete, add, modify, approval, reject, history, get-draft and get-unauthorised
                ' all follow the draft pattern, but pass False as the third argument when setting
                ' the tag outside view mode.
                Case "D"
                    If (Not blnFrmShowMsg) Then _
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If (Not blnFrmShowMsg) Then _
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                Case "M"
                    If (Not blnFrmShowMsg) Then _
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel behaves differently from the other branches. In view mode a non-child
                ' page redirects, and Exit Try skips the closing storage calls. A child page in
                ' view mode still records Z and stores its data, then continues to the child
                ' handling below.
                Case "Z"
                    If (Not blnFrmShowMsg) Then _
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                            Exit Try
                        End If
                    End If
                    ' On a child page, ProcBtnUp runs and the session's BtnTriggered value is set
                    ' to BtnUp, then Exit Try leaves before the closing storage calls; outside
                    ' view mode this path never changes the tag, so it keeps its earlier value.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Try
                    Else

                        ' Only a non-child page outside view mode sets the tag to Z and calls
                        ' ProcCancelAction, after which the method reaches the closing storage
                        ' calls.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If
                ' Confirm matches the draft branch, including True as the third argument when
                ' setting the tag outside view mode.
                Case "C" 'Confirm
                    If (Not blnFrmShowMsg) Then _
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If (Not blnFrmShowMsg) Then _
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If (Not blnFrmShowMsg) Then _
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' In the non-view path the tag is left unchanged before ProcClearAction runs, so
                ' the screen stays in its current mode; with a prior tag of M, for example, the
                ' closing storage calls save M.
                Case "L"
                    If (Not blnFrmShowMsg) Then _
                           objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print never redirects and never tests for view mode. The tag reads P only while
                ' ProcPrintAction runs and is then restored from PreTBAction, so a page in modify
                ' mode returns to M after printing and a page in view mode stays V.
                Case "P"
                    If (Not blnFrmShowMsg) Then _
                          objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                Case "H"
                    If (Not blnFrmShowMsg) Then _
                          objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If (Not blnFrmShowMsg) Then _
                           objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If (Not blnFrmShowMsg) Then _
                           objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Execute restores the saved tag after ProcExecuteAction as print does, but only
                ' outside view mode; from view mode it redirects like the other branches and the
                ' tag is left as E.
                Case "E"
                    If (Not blnFrmShowMsg) Then _
                           objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If ((FnRtnColValue("evOprtnTag") = "V")) Then
                        Session.Add(Mscreen & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & Macr & "&MID=" & Mmenu & "&SCR=" & Mscreen & "&MPT=" & Mpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                    End If
            End Select
            ' These calls run after every branch that does not leave through Exit Try, including
            ' the redirect paths and any unmatched Action code, so storage and session reflect the
            ' tag as it now stands.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch

            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' so the caller sees the failure as raised by the handler or helper.
            Throw
        End Try
    End Function

End Class
