' Runs the re-validation screen's toolbar by turning a one-letter action code into an audit-trail
' row, a change to the page's "evOprtnTag" value and a call to the matching Proc…Action routine.
' Each call first saves the last character of the current tag in ViewState. It then reads four
' values from the hidden query-string field and stores objOMan.FnViewDetl's answer for the entered
' branch and account in hdnviewdetl, and that answer decides whether View or New may run. When the
' tag is "V", most actions are not run here. Instead the action code is kept in Session under the
' screen id plus "CALLED", page state is pushed to storage and session, and the browser is sent to
' StrAddPageName with the same query values. Otherwise the action runs in place, and entity
' columns and dataset fields are stored again at the end.
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports OM_CustInfo
Imports TTDateWeb
Imports TTDateOpr
Imports TTtext
Imports TTDataAccess
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports DAL_CustInfo
Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Setting blnFrmShowMsg to True skips the audit insert in every branch and changes nothing
    ''' else. There is no As clause, so the function returns True only when the View or New
    ''' eligibility check refuses. Every other path, including Exit Function, returns Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            If blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' The tag's last character is captured before any branch changes it, so that P and E
            ' can put it back after they run. For example, a tag of "M" saves "M". ViewState lives
            ' only with this page, so a redirect to the add page does not carry this value along.
            Me.ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)

            Dim strFrmPageId As String = ""          'Menu Id
            Dim strFromScrID As String = ""          'Screen Id
            Dim strFromMPT As String = ""           'maint page for non-menu opened screen IN ('M','T')
            Dim strFrmACR As String = ""          'ACRROLCDE
            Dim dtCurDate As DateTime

            ' Positions 1 to 4 of the hidden value hold the menu id, screen id, maintenance-page
            ' flag and role code. These four are echoed unchanged into every redirect URL below as
            ' MID, SCR, MPT and ACR.
            strFrmPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strFromScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strFromMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strFrmACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' The selected file may be viewed when it has re-validation data stored, and added when not.
            hdnviewdetl.Value = objOMan.FnViewDetl(TXTBrID.Text, TXTAcctID.Text)

            ' Each case keeps the same order: an optional audit row, then either the view-mode
            ' hand-off or a tag change followed by its Proc routine. There is no Case Else, so an
            ' unknown code only runs the steps above and the storage calls after the Select.
            Select Case Action
                ' Draft passes True as the third argument to FnChangeColValues on its in-place
                ' path. Only Draft and Confirm do this; every other branch passes False.
                Case "F"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces an existing key, so only the latest action for each
                        ' screen id is kept. For example, screen id "S1" followed by Modify leaves
                        ' "S1CALLED" set to "M".
                        Session.Add(strFromScrID & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect does not end the request. Control
                            ' therefore leaves the Select, and the storage and session calls at
                            ' the end run a second time after those just made. A child page's URL
                            ' is StrAddPageName?ACR=…&MID=…&SCR=…&MPT=…&CHILD=YES, while a
                            ' non-child page's URL is the same without CHILD.
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode redirect branch and runs only when hdnviewdetl is exactly
                ' "Yes". For example, an answer of "No" or an empty string writes the alert and
                ' returns True. That happens before the audit row and before the tag change, and
                ' the final storage calls are skipped too.
                Case "V"
                    If hdnviewdetl.Value <> "Yes" Then
                        ' Response.Write puts the script at the start of the response output,
                        ' ahead of the rendered page, so the alert shows as the page loads.
                        Response.Write("<script>alert('Selected File is not eligible for View')</Script>")
                        Return (True)
                    End If
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)                                   '2022.07.05
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' New uses the opposite gate to View: a file whose hdnviewdetl is "Yes" is
                ' refused. Any other value, empty included, lets the add path go on.
                Case "N"
                    If hdnviewdetl.Value = "Yes" Then
                        Response.Write("<script>alert('Selected File is not eligible for New Entry')</Script>")
                        Return (True)
                    End If
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel has three routes. On a non-child page in view mode it redirects and exits
                ' at once, and because storage was already assigned in the branch, skipping the
                ' final calls loses nothing. On a child page in view mode it stores state and then
                ' falls through to the child handling below.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                            Exit Function
                        End If
                    End If

                    ' A child page, in any mode, runs ProcBtnUp, marks Session("BtnTriggered") as
                    ' "BtnUp" and exits. It does not change the tag outside view mode, does not
                    ' call ProcCancelAction and skips the final storage calls.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page that is not in view mode cancels in place, with
                        ' the tag set to "Z" before ProcCancelAction.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction() '2022.07.05
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        ' Confirm, like Draft, passes True as the third argument on its in-place
                        ' path.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) '2022.07.05
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' On its in-place path, Clear is the only branch that calls its Proc routine
                ' without changing the tag. The tag therefore keeps whatever value it had, and the
                ' final storage calls still run.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print never redirects, even in view mode. The tag is "P" only while
                ' ProcPrintAction runs and is then restored from the ViewState copy, so a page in
                ' "M" returns to "M" after printing. If ProcPrintAction throws, the restore is
                ' skipped and the tag stays "P".
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)                                  '2022.07.05
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)             ' 20241014
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)  '2022.07.05
                        ProcGetUnauthorised()
                    End If
                ' Execute restores the previous tag the same way as Print, but only on its
                ' in-place path. In view mode the tag is left at "E" when the browser is
                ' redirected.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFromScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strFrmACR & "&MID=" & strFrmPageId & "&SCR=" & strFromScrID & "&MPT=" & strFromMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) '2022.07.05
                        ProcExecuteAction()
                        ' Restores the tag value saved at the start, so the page goes back to the
                        ' mode it had before Execute, for example "A" after an "A" tag.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If
            End Select
            ' These calls run after every case that does not return or exit early, and that
            ' includes unknown action codes. On view-mode redirects they repeat the assignments
            ' already made inside the branch.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' The bare Throw rethrows the original exception with its stack trace kept. Nothing is
            ' rolled back, so an audit row, a changed tag or a Session "CALLED" key written before
            ' the failure remains in place.
            Throw
        End Try
    End Function


End Class
