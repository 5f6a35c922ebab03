' Routes a one-letter toolbar action code to this page's matching handler and writes an audit row
' for each request. The current operation tag, read through FnRtnColValue("evOprtnTag"), decides
' the path. When the tag is "V", most actions are not run here: they are handed to StrAddPageName
' through a session entry and a redirect. Otherwise the tag is switched to the new code and one of
' the Proc handlers runs on this page. The redirect's query values come from positions 1 to 4 of
' HdnPageQryStrVal. Entry columns and dataset fields are written to storage and session at the end
' of every call that does not exit early, so they carry over to the next request.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDateWeb
Imports TTtext

Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    '*****************************************************************************************************
    'Functions

    '************************************************************************
    'Purpose:   This function is used to do All ToolBar actions 

    '************************************************************************
    Private Function FnToolbarActions(ByVal Action As String, _
    Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            '   '-- If the Action is from Query Panel or Toolbar

            If (Not blnFrmShowMsg) And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the tag as it stood before this call. Print and execute
            ' use it to put the tag back after their handler finishes. For example, a tag of "M"
            ' saves "M", and an empty tag saves an empty string.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden query-string field hold the menu id, the screen code,
            ' MPT and ACR. They become the MID, SCR, MPT and ACR parameters of every redirect
            ' below. The screen code also forms the session key that records the requested action.
            Dim CustMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim EvScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim EvMpt As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim EvAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each branch writes an audit row only when blnFrmShowMsg is False, so passing True
            ' runs the action without another audit entry. A code that matches no Case does
            ' nothing in this block and goes straight to the storage calls at the end.
            Select Case Action
                Case "F"

                    '-- Check the Current State Of the Form

                    If Not blnFrmShowMsg Then
                        ' The audit row takes the session's UNQID and evUsrId values, the menu id
                        ' from position 1 of the hidden field, and today's date formatted with
                        ' Global_asax.DateFormat. It also takes a label naming the action, which
                        ' is "Draft" in this branch.
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                        "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Format(Now.Date, Global_asax.DateFormat), "Draft")

                    End If

                    ' In view state ("V") the action is not run on this page. The requested code
                    ' is saved under the session key EvScr & "CALLED", the tag is switched, entry
                    ' columns and dataset fields are stored, and the browser is sent to
                    ' StrAddPageName.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces any earlier value under the same key, so only the
                        ' most recently requested code is kept for this screen code.
                        Session.Add(EvScr + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Response.Redirect does not end the response. The
                            ' method therefore keeps running past End Select and calls the two
                            ' storage routines again at the bottom. CHILD=YES is appended only
                            ' when IsChildPage is True; otherwise both query strings are
                            ' identical.
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        ' Draft passes True as the third argument of FnChangeColValues, and so
                        ' does Confirm. The other branches use the two-argument form, so keep this
                        ' difference when changing either branch.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()

                    End If


                ' View has no redirect path and does not check the current tag. It always sets the
                ' tag to "V" and reopens the main page through ProcMainPgOpenAction. That "V" tag
                ' is what later sends other actions down the redirect path.
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                        "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete follows the same pattern as Draft: an audit row labelled "Delete", then
                ' either a redirect that records "D" when the tag is "V", or ProcDeleteAction on
                ' this page.
                Case "D"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                        "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Format(Now.Date, Global_asax.DateFormat), "Delete")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()

                    End If


                ' Add records the code "N" in the view-state case. In any other state it sets the
                ' tag to "N" and runs ProcAddAction here.
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                        "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Format(Now.Date, Global_asax.DateFormat), "Add")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()

                    End If


                ' Trace with tag "V" and Action "M" on a non-child page: the session gets EvScr &
                ' "CALLED" = "M", the tag becomes "M", and the browser goes to
                ' StrAddPageName?ACR=…&MID=…&SCR=…&MPT=…&SCRTYP=…. With any other tag,
                ' ProcEditAction runs here instead.
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                        "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Format(Now.Date, Global_asax.DateFormat), "Modify")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()

                    End If

                ' Cancel differs from the other branches. After the view-state steps it redirects
                ' and exits only on a non-child page. A child page always ends with ProcBtnUp,
                ' whether or not the tag was "V".
                Case "Z"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                        "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Exit Function skips the storage calls at the bottom; they have already
                        ' run just above in this path.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If

                    End If

                    ' Reaching this line means the tag was not "V", or the page is a child page,
                    ' or both. On a child page, ProcBtnUp runs, Session("BtnTriggered") becomes
                    ' "BtnUp", and the function exits without the final storage calls. In the
                    ' view-state case those calls have already run above.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page whose tag was not "V" gets here. The tag becomes
                        ' "Z" before ProcCancelAction runs.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm records "C" in the view-state case. Otherwise it uses the three-argument
                ' tag change, like Draft, before ProcConfirmAction.
                Case "C"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                             "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                             Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()

                    End If


                ' Approval follows the common pattern with the code "A" and the audit label
                ' "Approval". The on-page handler is ProcApprovalAction.
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                            "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                            Format(Now.Date, Global_asax.DateFormat), "Approval")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()

                    End If


                ' Reject follows the same pattern with the code "R". The on-page handler is
                ' ProcRejectAction.
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                            "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                            Format(Now.Date, Global_asax.DateFormat), "Reject")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()

                    End If


                ' Clear logs "Clear" and, in view state, records "L" and redirects like the other
                ' branches.
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                                 "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                 Format(Now.Date, Global_asax.DateFormat), "Clear")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        ' Unlike every other on-page branch, Clear does not change the operation
                        ' tag before its handler, so the form keeps the tag it already had.
                        ProcClearAction()

                    End If


                ' Print has no view-state check and never redirects. It always runs on this page.
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                                "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                Format(Now.Date, Global_asax.DateFormat), "Print")

                    End If


                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The tag is "P" only while ProcPrintAction runs, and is then restored from
                    ' the value saved at the top. For example, a form in state "M" prints and
                    ' returns to "M". The restored value is passed through from ViewState without
                    ' conversion.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                ' History follows the common pattern with the code "H". The on-page handler is
                ' ProcGetHistoryAction.
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                                "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                Format(Now.Date, Global_asax.DateFormat), "History")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()

                    End If


                ' GetDraft records "G" in the view-state case. Otherwise it runs
                ' ProcGetDraftAction after setting the tag to "G".
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                                "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()

                    End If


                ' GetUnauthorised records "U" in the view-state case. Otherwise it runs
                ' ProcGetUnauthorised after setting the tag to "U".
                Case "U"
                    If Not blnFrmShowMsg Then

                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                                "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()

                    End If

                ' Execute is the only branch that both has the view-state redirect path and
                ' restores the previous tag afterwards, but the restore happens only on the
                ' on-page path.
                Case "E"
                    If Not blnFrmShowMsg Then

                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                             "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                             Format(Now.Date, Global_asax.DateFormat), "Execute")

                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(EvScr + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & EvAcr & "&MID=" & CustMenuId & "&SCR=" & EvScr & "&MPT=" & EvMpt & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with print, the tag returns to the saved value once ProcExecuteAction
                        ' finishes. For example, a tag of "N" before execute is "N" again
                        ' afterwards. The redirect path above sets the tag to "E" and does not
                        ' restore it.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                    End If


            End Select


            ' Runs after every branch except the Cancel paths that exit early. This includes
            ' unmatched codes and the redirect paths, where these two calls therefore run a second
            ' time.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' Rethrows the original exception with its stack trace intact; the Try block adds no
            ' handling of its own.
            Throw
        End Try

    End Function


End Class
