' Runs the page's toolbar actions. Each action is identified by one letter and is driven by the
' operation tag that FnRtnColValue("evOprtnTag") reads and FnChangeColValues writes. An action
' first writes an audit row, unless the call is flagged as coming from a message prompt. Most
' actions then take one of two paths. If the current tag is "V", the method records the requested
' letter in Session, switches the tag, stores entity and dataset state, and redirects to
' StrAddPageName using ids taken from HdnPageQryStrVal. Otherwise it switches the tag and runs the
' matching Proc handler on this page. ViewState("PreTBAction") keeps the tag that was current on
' entry, so Print and Execute can put it back afterwards.
#Region "NameSpace"
Imports TTComLib
Imports System.Web.UI.WebControls
Imports TTAuthority
Imports TTControls
Imports System.Web
Imports System.Web.Script.Serialization
Imports TTUsers
Imports TTCustMaintBAL
Imports TTDAL
Imports TTCommon
#End Region

Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

#Region "Standard Toolbar Functions"
    ''' <summary>
    ''' Action is a single toolbar letter: F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other
    ''' letter skips the Select and only reaches the two storage calls at the end. When
    ''' blnFrmShowMsg is True, every audit insert is skipped. No value is ever assigned to the
    ''' function, so callers receive Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strScrId, strMnuId, strMPTId, strTrnId, strACRId, strCrntAction As String

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' This captures the last character of the tag before any branch changes it, for
            ' example "M" while a record is being modified. Print, and Execute outside view mode,
            ' write it back once their handler returns.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden query-string value give the menu, screen, strMPTId
            ' and strACRId ids. These are placed back into every redirect URL, and the position-1
            ' menu id is also passed to each audit insert.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPTId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACRId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each Case repeats the same shape: audit, then either a view-mode redirect or local
            ' handling. Print and View are the only branches with no redirect path, and Clear is
            ' the only local path that leaves the tag unchanged.
            Select Case Action
                'TB_DRAFT
                Case "F"

                    ' The audit row carries Session("UNQID"), Session("evUsrId"), the menu id,
                    ' today's date formatted with Global_asax.DateFormat, and an action label,
                    ' here "Draft". The other branches differ only in that label.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the requested action is handed to the add page instead of
                    ' running here. The session key is the screen id plus "CALLED". For example,
                    ' screen "S1" with Draft stores Session("S1CALLED") = "F".
                    ' HttpSessionState.Add overwrites an existing key, so only the latest letter
                    ' is kept.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "F")

                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag change must happen before these two storage calls, so that the
                        ' stored state already carries the new letter when the redirected page
                        ' loads.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' The target looks like
                            ' StrAddPageName?ACR=..&MID=..&SCR=..&MPT=..&CHILD=YES, and child
                            ' pages are the only ones that get CHILD=YES. Passing False for
                            ' endResponse lets execution continue, so the storage calls after the
                            ' Select run again before the response completes.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument to FnChangeColValues. Every other branch uses the two-argument
                        ' form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects. It sets the tag to "V" and reopens the main page content
                ' through ProcMainPgOpenAction, which puts the page back into the state that the
                ' other branches test for.
                Case "V"
                    '**TB_VIEW
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete follows the standard shape. In view mode it redirects with "D" recorded
                ' in Session; otherwise ProcDeleteAction runs on this page with the tag set to
                ' "D".
                Case "D"
                    '**TB_DELETE
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                ' Add audits under the label "Add" and otherwise behaves like Delete, ending in
                ' ProcAddAction when not in view mode.
                Case "N"
                    '**TB_add
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                ' Edit audits under the label "Modify". Outside view mode, ProcEditAction runs
                ' with the tag set to "M".
                Case "M"
                    '**TB_EDIT
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel is the one branch that treats child pages differently after the view-mode
                ' step. A child page does not redirect even in view mode. It falls through to the
                ' IsChildPage check below, which calls ProcBtnUp and exits.
                Case "Z"
                    '**TB_CANCEL
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                            ' Exit Function skips the final storage calls. These already ran just
                            ' above, after the tag was changed to "Z".
                            Exit Function
                        End If
                    End If
                    ' For a child page, whether in view mode or not, ProcCancelAction never runs.
                    ' Instead, Session("BtnTriggered") is set to "BtnUp", and the function returns
                    ' before the trailing storage calls.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                ' Confirm audits under the label "Confirm". Like Draft, it changes the tag with
                ' the third argument True before running ProcConfirmAction.
                Case "C"
                    '**TB_CONFIRM
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval and Reject have no marker comment but follow the standard shape. They
                ' are audited as "Approval" and "Reject" and run ProcApprovalAction or
                ' ProcRejectAction.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear redirects in view mode like the other branches. Otherwise it calls
                ' ProcClearAction without setting the tag, so the tag stays whatever it was on
                ' entry.
                Case "L"
                    '**clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        ProcClearAction()
                    End If
                ' Print has no view-mode redirect. The tag is "P" only while ProcPrintAction runs
                ' and is then restored from PreTBAction. For example, "M" becomes "P" and then "M"
                ' again, and the final storage calls save "M".
                Case "P"
                    '**TB_PRINT
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                ' History audits under the label "History" and, outside view mode, runs
                ' ProcGetHistoryAction with the tag set to "H".
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                ' GetDraft (G) and GetUnauthorised (U) share the standard redirect path and run
                ' ProcGetDraftAction or ProcGetUnauthorised locally. Their audit labels are
                ' "GetDraft" and "GetUnauthorised".
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                ' Execute audits under the label "Execute".
                Case "E"
                    '**TB_EXE
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACRId & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPTId, False)
                        End If

                    Else
                        ' Outside view mode, Execute sets the tag to "E" only while
                        ' ProcExecuteAction runs, then puts back the value saved in PreTBAction,
                        ' the same way Print does. After a view-mode redirect, the tag is left as
                        ' "E".
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select
            ' These storage calls run after every branch except the two Cancel exits. For
            ' redirecting branches this is their second run, because the redirects were issued
            ' with endResponse False.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

#End Region


End Class
