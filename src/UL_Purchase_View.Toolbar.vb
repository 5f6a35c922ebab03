' Runs one toolbar action for the purchase view page: it writes an audit entry, then either passes
' the action to the add page by redirect or runs it on this page. The current operation tag, read
' through FnRtnColValue("evOprtnTag"), picks the path. When the tag is "V", the page saves its
' field values and dataset, stores the action in session under the screen code plus "CALLED", and
' redirects with the menu id, screen code, MPT, ACR and screen type in the query string. Otherwise
' the matching Proc routine runs here. After the Select, fields and dataset are saved once more,
' so each path that reaches the end leaves storage matching the final tag.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM_CustInfo

Partial Public Class UL_Purchase_View
    Inherits System.Web.UI.Page

    ''****************************Begin FN'S*************************************
    ''' <summary>
    ''' Function to perform the selected Toolbar Action
    ''' <para></para>
    ''' <para>This Fucntion writes the Audit Trail for the Action and either redirects to the Add Page
    ''' when the Screen is in View mode or calls the Procedure of the Action
    ''' </para>
    ''' <para></para>
    ''' </summary>
    ''' <param name="Action">Toolbar Action Clciked</param>
    ''' <param name="blnFrmShowMsg">When the Fucntion is Called From ShowMsg() to Rebind Events</param>
    Private Function FnToolbarActions(ByVal Action As String, _
                                      Optional ByVal blnFrmShowMsg As Boolean = False)

        ' The Catch below rethrows any exception, so a failure in an action also skips the closing
        ' save of fields and dataset at the end.
        Try
            Dim strMnuId As String, strACR As String, strScrCode As String
            Dim strMPT As String

            'If Action Clicked and called for Edit and mode is already Edit 
            If (Not blnFrmShowMsg) And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            'Preserving Previous FORM Toolbar Mode
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' FnRetPageHdnVal takes values from HdnPageQryStrVal by position: 1 the menu id, 2 the
            ' screen code, 3 MPT, 4 ACR. Every redirect below writes ACR first though it is read
            ' last, so position values m, s, p, a give "?ACR=a&MID=m&SCR=s&MPT=p&SCRTYP=...". The
            ' snapshot in ViewState("PreTBAction") just above keeps only the last character of the
            ' tag.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            'Procedure/Function Performed based on the Toolbar Action Selected
            Select Case Action
                ' Draft passes to the add page from View mode. Otherwise it sets the tag and runs
                ' ProcDraftAction here. Only Draft and Confirm pass True as the third argument of
                ' FnChangeColValues. An Action letter that no Case matches does nothing but the
                ' closing saves after the Select.
                Case "F"    'Draft
                    ' blnFrmShowMsg is True when ShowMsg calls back in to rebind events, so the
                    ' audit row is written for the first call and not again on the rebind; the
                    ' rest of the branch still runs.
                    If Not blnFrmShowMsg Then
                        ' Only the date is logged, in Global_asax.DateFormat; Now.Date drops the
                        ' time of day. Argument 4 repeats the menu id read into strMnuId above.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Draft")
                    End If
                    ' The whole tag is compared with "V" here, while the saved previous mode uses
                    ' only its last character, so the two checks agree only when the tag is a
                    ' single letter.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen code followed by "CALLED"; with screen code "PUR"
                        ' this stores "F" under "PURCALLED". It is the only record of the chosen
                        ' action for the request that the redirect leads to.
                        Session.Add(strScrCode & "CALLED", "F")
                        ' The tag changes before the two saves, so the stored field values and
                        ' dataset carry the new action and not "V".
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        ' IsChildPage only adds "&CHILD=YES" to the query string; the other
                        ' parameters are the same in both branches.
                        If IsChildPage Then
                            ' Because False is passed, Response.Redirect does not end the
                            ' response. Control leaves the Select and runs the closing saves a
                            ' second time before the request finishes.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                      "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                    "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                    "&SCRTYP=" & StrScrType, False)

                        End If

                    Else
                        ' Outside View mode nothing is redirected and no session marker is
                        ' written; the action runs on this page.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no View-mode check. It always sets the tag to "V" and reopens the main
                ' page state, so it is also the way back from any other mode.
                Case "V"    'View
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "View")
                    End If
                    'Textbox should clear when click on back
                    FnChangeColValues("evOprtnTag", Action)
                    ' After this call the closing saves store fields and dataset with the tag set
                    ' to "V".
                    ProcMainPgOpenAction()
                ' Delete follows the Draft pattern, with marker "D" in session. Its in-place
                ' branch calls FnChangeColValues without the third argument.
                Case "D"    'Delete
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Delete")
                    End If
                    ' The View-mode hand-off is the same as for Draft, with only the stored letter
                    ' changed.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                      "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                    "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' This branch runs when the page is already in a working mode, for example
                        ' after an earlier hand-off has set the tag away from "V".
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                ' Add logs "Add" but uses the letter "N" for the tag and the session marker.
                Case "N"    'Add
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Add")
                    End If
                    ' From View mode, Add only records "N" and redirects; ProcAddAction runs only
                    ' when the tag is not "V".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                      "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' Modify uses the letter "M" and is audited as "Modify".
                Case "M"    'Modify
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Modify")
                    End If
                    ' As in the other redirecting cases, fields and dataset are saved with the new
                    ' tag before the redirect and saved again after the Select.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                      "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel is the one action whose flow depends on IsChildPage beyond the query
                ' string, and it can leave the function early.
                Case "Z"    'Cancel
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Cancel")
                    End If
                    ' From View mode, the tag, field values, dataset and session marker "Z" are
                    ' updated first. Only a page that is not a child then redirects.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                     "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Without this exit, control would fall into the code below and run
                            ' ProcCancelAction while a redirect is already queued. Leaving here
                            ' also skips the closing saves, which the saves just made already
                            ' cover.
                            Exit Function
                        End If
                    End If
                    ' A child page never redirects on Cancel and never runs ProcCancelAction. In
                    ' View mode its tag has already been set to "Z" and saved; outside View mode
                    ' it keeps its old tag.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' Session("BtnTriggered") records that ProcBtnUp handled this cancel. The
                        ' exit that follows skips the closing saves.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' Only a page that is not a child and not in View mode gets here.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()
                ' Confirm matches Draft: it redirects from View mode; otherwise it sets the tag
                ' with the extra True flag and confirms here.
                Case "C"    'Confirm
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                      "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' As in Draft, True is passed as the third argument here, unlike the other
                        ' in-place branches.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval uses the letter "A" and follows the standard pattern: audit, then
                ' View-mode hand-off or in-place ProcApprovalAction.
                Case "A"    'Approval
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                      "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                ' Reject uses the letter "R"; its hand-off and in-place branches have the same
                ' shape as Approval's.
                Case "R"    'Reject
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                        "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                        "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear still redirects from View mode like the others, but its in-place branch
                ' differs.
                Case "L"    'Clear
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                              Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                             "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                       "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Outside View mode, Clear leaves the tag as it is and only calls
                        ' ProcClearAction, so the closing saves keep the mode the page was in.
                        ProcClearAction()
                    End If
                ' Print never redirects, even from View mode, and sets no session marker.
                Case "P"    'Print
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                             Session("evUsrId"), _
                                                                             FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                      Format(Now.Date, Global_asax.DateFormat), _
                                                            "Print")
                    End If
                    ' The tag reads "P" only while ProcPrintAction runs.
                    FnChangeColValues("evOprtnTag", Action)

                    ProcPrintAction()

                    ' The mode saved in ViewState("PreTBAction") before the Select is put back.
                    ' Printing from Modify mode returns the tag to "M" before the closing saves.
                    ' Since only the last character was saved, a longer tag comes back as that
                    ' single character.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' History uses the letter "H"; the in-place branch calls ProcGetHistoryAction.
                Case "H"    'History
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                             Session("evUsrId"), _
                                                                             FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                      Format(Now.Date, Global_asax.DateFormat), _
                                                            "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                       "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' Get Draft uses "G" and logs the label "GetDraft", written as one word unlike the
                ' toolbar text.
                Case "G"    'Get Draft
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                             Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                       Format(Now.Date, Global_asax.DateFormat), _
                                                            "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                       "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                       "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                         "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' Get UnAuthorised uses "U" and logs the label "GetUnauthorised".
                Case "U"    'Get UnAuthorised
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                            Session("evUsrId"), _
                                                                             FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                      Format(Now.Date, Global_asax.DateFormat), _
                                                           "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                        "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                        "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                      "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects from View mode like the others. In place, it restores the
                ' previous mode afterwards, the same way Print does.
                Case "E"    'Execute
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", _
                                                                             Session("evUsrId"), _
                                                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                      Format(Now.Date, Global_asax.DateFormat), _
                                                           "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrCode & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        'Save Current Field vals to Store after Action Change
                        AsgnEntColintoStorage()
                        'Save Current DataSet to View State
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                        "&SCR=" & strScrCode & "&MPT=" & strMPT & _
                                        "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                        "&SCR=" & strScrCode & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' The restore happens only on the in-place branch. After a View-mode
                        ' hand-off the tag stays "E" and is saved that way.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            'Save Current Field vals to Store
            AsgnEntColintoStorage()
            'Save Current DataSet to View State
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace; no
            ' recovery or cleanup happens here.
            Throw
        End Try
    End Function

End Class
