' Turns a toolbar button press, identified by a one-letter action code, into the matching screen
' operation for the UL_CrDetail_Add page. FnToolbarActions first records the current operation tag
' so that Print and Execute can restore it, then reads four routing codes out of a hidden field
' and writes an audit entry unless the caller suppresses it. If the page is in view mode ("V"),
' the action is stored in session and the browser is sent to the add page with those codes in the
' query string. Otherwise the tag is switched and the matching Proc routine runs on this page.
' Entity columns and dataset fields are then pushed into storage and session before returning.
#Region "Imports Files"
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDBCom.DBCom
Imports TTUTILCom.UtilCom
Imports System.Web.HttpServerUtility
Imports OM_CustInfo
Imports DAL_CustInfo
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.String
Imports System.Web
Imports System.Web.Page
Imports WELNONOFRW.FRW
#End Region

#Region "CODE-BEHIND CLASS FOR UL_CrDetail_Add.aspx"
Partial Public Class UL_CrDetail_Add
    Inherits System.Web.UI.Page
#Region "Page Action Code Win32Code=40003,Object=frmActionTB"
    ''' <summary>
    ''' Dispatches Action against the case letters. A letter that matches no case runs nothing and
    ''' only reaches the storage calls at the end. Passing blnFrmShowMsg as True skips the audit
    ''' insert in every case and leaves the rest of the flow unchanged. There is no return
    ''' statement, so callers receive Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrScrCode As String
            Dim StrACRCode As String
            Dim StrMPTCode As String
            Dim StrMnuPageCode As String
            Dim DtmCurDate As Date

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then

            End If

            ' Snapshot of the current tag, taken before any case changes it, holding only its last
            ' character. Print and Execute write it back after their work, so a tag of "V" becomes
            ' "P" for the print call and returns to "V" afterwards. It is kept in ViewState so it
            ' survives to the next postback.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden query-string value are the menu page, screen, MPT and
            ' ACR codes. The redirects below rebuild them as MID, SCR, MPT and ACR, so this
            ' position-to-parameter mapping must stay in step with whatever fills
            ' HdnPageQryStrVal.
            StrMnuPageCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPTCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACRCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)


            ' Most cases share one shape. They audit unless suppressed. Then, if the current tag
            ' is "V", they remember the action in session under the screen code plus "CALLED",
            ' switch the tag, persist entity columns and dataset fields, and redirect to
            ' StrAddPageName. Otherwise they switch the tag and run the action in place. View,
            ' Print, Cancel and Clear depart from this, as noted at each.
            Select Case Action
                Case "F" 'draft
                    ' The audit row carries the session's unique id, the user id, the menu page
                    ' code (position 1 of the hidden value), today's date formatted with
                    ' Global_asax.DateFormat, and a label naming the action. The cases differ only
                    ' in that label.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces an existing entry, so only the latest action for
                        ' this screen code is kept for the add page to read after the redirect.
                        Session.Add(StrScrCode & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns and dataset fields are saved before redirecting because
                        ' the target page is a new request, and only what is in storage and
                        ' session carries over to it.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Child pages append CHILD=YES so the target stays in child mode.
                            ' Redirect is passed False, so the response is not ended and execution
                            ' continues past End Select into the storage calls below, running them
                            ' a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument to FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It sets the tag to "V" and reopens the main page content
                ' whatever the current tag is.
                Case "V" 'View
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D" 'delete
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N" 'Add
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    ' For example, pressing Add while viewing stores "N" under the screen code
                    ' plus "CALLED", sets the tag to "N" and sends the browser to StrAddPageName
                    ' with ACR, MID, SCR, MPT and SCRTYP built from the four codes and StrScrType.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M" 'modify
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel departs from the shared shape in the three paths traced below.
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' From view mode on a top-level page, the function redirects and exits
                        ' early, skipping the final storage calls, which already ran just above.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page never reaches ProcCancelAction. From view mode it falls through
                    ' to here after the tag has become "Z"; from any other mode it arrives with
                    ' the tag unchanged. Either way ProcBtnUp runs, BtnTriggered is set to "BtnUp"
                    ' in session, and the function exits before the final storage calls.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a top-level page outside view mode switches the tag to "Z" and runs
                        ' the page's own cancel handling.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C" 'confirm
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A" 'Approval
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R" 'Reject
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L" 'Clear
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, Clear leaves the operation tag as it was and only
                        ' clears, unlike the other in-place branches.
                        ProcClearAction()
                    End If
                ' Print does not branch on view mode. The tag is set to "P" only for the duration
                ' of ProcPrintAction and is then restored from the snapshot taken at the top.
                Case "P" 'print
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H" 'Record History
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G" 'GetDraft
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U" 'GetUnauthorised
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute has no label in this case; the audit entry names it "Execute".
                Case "E"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACRCode & "&MID=" & StrMnuPageCode & "&SCR=" & StrScrCode & "&MPT=" & StrMPTCode & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the tag is put back to its value from before the call,
                        ' but only on this in-place path. The view-mode branch leaves it as "E"
                        ' for the redirected page.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' Every case reaches this point except the Cancel exits, including after the redirects
            ' that do not end the response. The entity columns and dataset fields are therefore
            ' stored after whatever the action changed.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Rethrows the original exception with its stack trace intact, leaving error handling
            ' to the caller.
            Throw
        End Try
    End Function
#End Region
End Class
#End Region
