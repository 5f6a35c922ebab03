' Dispatches a one-letter toolbar action code to the page's handler for drafting, viewing,
' deleting, adding, modifying, cancelling, confirming, approving, rejecting, clearing, printing,
' history, fetching drafts or unauthorised records, and executing. For most codes there are two
' paths, chosen by whether the record is being viewed, meaning the "evOprtnTag" column value is
' "V". In view mode the new code is stored in session, the screen state is saved and the browser
' is redirected to StrAddPageName carrying the screen keys read from HdnPageQryStrVal. Otherwise
' the tag is changed and the matching Proc routine runs on this page. Each path ends by saving the
' entity columns and dataset fields again, so later requests see the tag that was set.
Imports System
Imports System.Web
Imports System.Web.Mail
Imports DwhTableInfo
Imports Microsoft.VisualBasic
Imports System.Web.HttpServerUtility
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

#Region "Insert,Edit,Delete & Revert those resp. values, that r changed, to and from db or stored variables"

#Region "Insert, Edit, Delete & Revert those - first, last, p, n, g, dwn operation -  values, that r changed, to and from db or stored variables"

#Region "Fetching values from page - so it will return back to calling part"
    '<summary>
    'this function gets the keyvalue, page type & calls the operation sub corresponding to that page.
    'Toolbar actions are handled in this function that includes draft, view, delete, new ,modify, cancel
    ', confirm, approval.
    '</summary>
    Private Function FnToolbarActions(ByVal Action As String,
                             Optional ByVal blnFrmShowMsg As Boolean = False)

        ' The function is declared without a return type, so it returns Object, and since no
        ' return value is ever assigned every call returns Nothing. Callers act on its side
        ' effects: the "evOprtnTag" value, the session entries, the audit row and any redirect.
        ' Passing blnFrmShowMsg as True skips the audit entry for every action code, which lets a
        ' caller run an action again without logging it twice.
        Try

            ' The four screen keys below are read once from the hidden field and reused in every
            ' redirect URL, so all branches send the same keys.
            Dim evMid As String
            Dim StrFnAct As String

            'below vars added during new page load code generate
            Dim evScr As String
            Dim evmpt As String
            Dim evAcr As String

            ' Only the last character of the current tag is kept, and it is kept before any branch
            ' changes the tag. The "P" and "E" branches later write it back. For example, if the
            ' tag is "V", then "V" is stored and restored after printing. A tag longer than one
            ' character would come back shortened to its last letter.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden value hold, in order, the keys sent as MID, SCR, MPT
            ' and ACR. Position 1 is also read again for each audit call. evScr is part of the
            ' session key that tells the add page which action started it.
            evMid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            evScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            evmpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            evAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            StrFnAct = Action
            ' Matching is exact and case-sensitive. A code that matches no Case, including a
            ' lower-case letter or an empty string, runs no handler and writes no audit row, but
            ' it still reaches the two save calls after End Select.
            Select Case StrFnAct

                Case "F"

                    ' The audit entry records the session's unique id, the user id, the MID key,
                    ' today's date with no time formatted with Global_asax.DateFormat, and a label
                    ' for the action. Here the label is "Draft".
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the page does not save the draft itself. It passes the request
                    ' on to the add page through the session and a redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' The key is the SCR value followed by "CALLED". For example, with an SCR
                        ' of "S1" the entry is "S1CALLED" = "F", which the add page can read to
                        ' learn which toolbar action opened it.
                        Session.Add(evScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag change and the stored columns are saved before the redirect, so
                        ' the add page loads them with the new tag already in place.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Child pages add CHILD=YES to the query string. Apart from that the URLs
                        ' are the same. For example, if the keys are a, b, c and d and StrScrType
                        ' is t, the URL is StrAddPageName followed by
                        ' "?ACR=d&MID=a&SCR=b&MPT=c&SCRTYP=t". Passing False to Redirect does not
                        ' end the request, so the code keeps running down to the save calls after
                        ' End Select.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                          "&MPT=" & evmpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                          "&MPT=" & evmpt & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' The draft and confirm branches pass True as a third argument to
                        ' FnChangeColValues, while the other branches leave it out. Keep this
                        ' difference when editing those branches.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()

                    End If

                ' View has no view-mode check. It always sets the tag to "V" and reopens the main
                ' page through ProcMainPgOpenAction, whatever tag was in place before.
                Case "V"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    ' Delete follows the same two paths as draft: from view mode it redirects to
                    ' the add page, and otherwise it deletes here through ProcDeleteAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(evScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                          "&MPT=" & evmpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                          "&MPT=" & evmpt & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()

                    End If

                ' Add works the same way. Starting a new record from view mode redirects with "N"
                ' stored under the SCR key. Otherwise ProcAddAction prepares the current page.
                Case "N"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                         "&MID=" & evMid & "&SCR=" & evScr &
                                          "&MPT=" & evmpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                         "&MPT=" & evmpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()

                    End If

                ' Modify redirects from view mode, and otherwise runs ProcEditAction on this page
                ' after the tag is set to "M".
                Case "M"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(evScr & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                        "&MID=" & evMid & "&SCR=" & evScr &
                                         "&MPT=" & evmpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                         "&MID=" & evMid & "&SCR=" & evScr &
                                        "&MPT=" & evmpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()

                    End If


                ' Cancel has its own ending. Every route except a non-child cancel outside view
                ' mode leaves the function early, so the save calls after End Select do not run
                ' again for those routes.
                Case "Z"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(evScr & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Only non-child pages redirect from view mode, and they exit straight
                        ' away because the tag and stored values have just been saved. A child
                        ' page in view mode has already had its tag set to "Z" and saved, and then
                        ' falls through to the child branch below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                       "&MID=" & evMid & "&SCR=" & evScr &
                                       "&MPT=" & evmpt &
                                       "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page, cancel always calls ProcBtnUp and records "BtnUp" in
                    ' Session("BtnTriggered") so that later code can tell the last event was this
                    ' step up. It then exits without ProcCancelAction, and outside view mode it
                    ' also leaves the tag as it was.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm follows the same pattern as draft and also passes True to
                ' FnChangeColValues when it is not in view mode.
                Case "C"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                        "&MID=" & evMid & "&SCR=" & evScr &
                                        "&MPT=" & evmpt &
                                        "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                        "&MID=" & evMid & "&SCR=" & evScr &
                                        "&MPT=" & evmpt &
                                        "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()

                    End If

                ' Approval redirects from view mode, and otherwise sets the tag to "A" and calls
                ' ProcApprovalAction.
                Case "A"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                          "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                        "&MID=" & evMid & "&SCR=" & evScr &
                                        "&MPT=" & evmpt &
                                         "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                ' Reject follows the same layout, with ProcRejectAction as its handler on this
                ' page.
                Case "R"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                         "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                            "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()

                    End If

                Case "L"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others. Outside view mode it does
                    ' not change the tag: ProcClearAction runs with whatever tag is already set.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                             "&MPT=" & evmpt &
                                             "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()


                    End If

                ' Print has no view-mode redirect. The tag is set to "P" only for the time
                ' ProcPrintAction runs.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The tag saved at the top of the function is written back, so after printing
                    ' the page returns to its earlier mode instead of staying in print mode.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History redirects from view mode. Otherwise it sets the tag to "H" and loads
                    ' the record history through ProcGetHistoryAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(evScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                        "&MID=" & evMid & "&SCR=" & evScr &
                                         "&MPT=" & evmpt &
                                         "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                         "&MID=" & evMid & "&SCR=" & evScr &
                                         "&MPT=" & evmpt &
                                         "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                ' The GetDraft action fetches saved drafts. It redirects from view mode, and
                ' otherwise sets the tag to "G" and calls ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                ' Fetching unauthorised records follows the same pattern, with "U" as the stored
                ' action and ProcGetUnauthorised as the handler on this page.
                Case "U"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                               "&MPT=" & evmpt &
                                               "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                               "&MPT=" & evmpt &
                                               "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                ' Execute redirects from view mode like the other actions. On this page it sets
                ' the tag to "E" only while ProcExecuteAction runs.
                Case "E"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(evScr & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcr &
                                          "&MID=" & evMid & "&SCR=" & evScr &
                                           "&MPT=" & evmpt &
                                           "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with print, the earlier one-letter tag is put back once execution
                        ' finishes, so running an action does not change the page's mode.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' These calls run after every branch that does not exit early, including view-mode
            ' redirects, since those use Redirect with False. They save the tag and fields as the
            ' handler left them, so a Proc routine's changes reach storage and session before the
            ' response ends.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            Throw

        End Try
    End Function
#End Region


#End Region


#End Region

End Class
