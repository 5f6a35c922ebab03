' Dispatches a toolbar button, identified by a one-letter code, to the page's handler for that
' operation, and keeps the page's operation tag "evOprtnTag" in step. Every call first saves the
' last character of the current tag in ViewState and reads four routing values from the hidden
' query-string field. While the page is in view mode ("V"), most actions are not run in place.
' Instead the code is recorded in Session, page state is saved, and the browser is redirected to
' StrAddPageName. Outside view mode the tag is switched and the matching Proc handler runs, after
' which entity columns and dataset fields are written back to storage and Session.
#Region "Directives"
Imports System
Imports System.DBNull
Imports System.Drawing
Imports System.Math
Imports System.Exception
Imports System.Convert
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
#End Region

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Actions"
    ''' <summary>
    ''' Action is one of the letters handled below: F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E.
    ''' Any other letter matches no case and only triggers the final save. When blnFrmShowMsg is
    ''' True, each case skips its audit-trail insert. It defaults to False, so every handled action
    ''' is audited.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Const THISFORM As String = "FnToolbarActions"
            Dim strMnuId, strScrId, strMPT, strACR As String
            If Not blnFrmShowMsg And Strings.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Snapshot of the tag before any case changes it. Strings.Right keeps only the last
            ' character, so a tag of "V" stores "V" and a longer tag such as "XN" would store "N".
            ' Print and Execute read this value back to restore the mode after they run.
            ViewState("PreTBAction") = Strings.Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden field give the menu id, screen id, MPT and ACR
            ' values. The redirects below send them back as MID, SCR, MPT and ACR, so changing the
            ' position numbers here changes which query key receives which value. The audit calls
            ' re-read position 1 directly rather than using strMnuId.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each case writes an audit row, then branches on whether the current tag is "V". Only
            ' View and Print ignore the current tag and always run in place.
            Select Case Action
                'Draft
                Case "F"
                    ' The audit row carries the session's unique id, the user id, the menu id,
                    ' today's date formatted with Global_asax.DateFormat, and a label naming the
                    ' action.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' In view mode the action is deferred. The code is stored under the Session
                    ' key made of the screen id plus "CALLED", so screen "S1" gives "S1CALLED" =
                    ' "F". The tag is then set to the action, state is saved, and the page is
                    ' redirected. Session.Add overwrites any earlier value for the same key, so
                    ' only the latest action per screen is kept.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "F")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        ' Columns and dataset fields are persisted before leaving. The redirected
                        ' request builds a new page instance that does not carry this request's
                        ' control state.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Child pages add CHILD=YES to the query string. Redirect is called
                            ' with False, so the request is not ended and execution continues past
                            ' the Select to the final save at the bottom.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument when changing the tag.
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                    'View
                Case "V"
                    ' View has no redirect branch. It always switches the tag to "V" and reopens
                    ' the main page, whatever the current tag is.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()
                    'Delete
                Case "D"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    ' Uses the same deferral as Draft in view mode. Otherwise the tag becomes "D"
                    ' and the delete runs here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If
                    'Add
                Case "N"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    ' Add follows the Draft pattern. Outside view mode the tag becomes "N" before
                    ' ProcAddAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If
                    'Modify
                Case "M"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    ' Modify follows the same pattern, with tag "M" and ProcEditAction as the
                    ' in-place handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If
                ' Cancel differs from the other cases. The view-mode redirect happens only for a
                ' page that is not a child page, and both of its Exit Function paths return before
                ' the final save at the bottom.
                Case "Z"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' A child page in view mode does not redirect. Its tag is already set to
                        ' "Z" and its state saved, and it falls through to the child branch below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Leaving here skips the final save, which the two calls just above
                            ' already performed.
                            Exit Function
                        End If
                    End If
                    ' For a child page, cancel calls ProcBtnUp and sets Session("BtnTriggered") to
                    ' "BtnUp" instead of running ProcCancelAction. When a child page was not in
                    ' view mode, the tag is left unchanged on this path.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        ' Returning here skips the final save, so whatever ProcBtnUp changes is
                        ' not written back by this method.
                        Exit Function
                    Else
                        ' This is a non-child page that was not in view mode, or the redirect
                        ' would already have exited. The tag becomes "Z", the cancel handler runs,
                        ' and the final save follows.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If
                    'Confirm
                Case "C"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    ' Confirm mirrors Draft, including passing True as the third argument outside
                    ' view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                    'Approval
                Case "A"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Approval here and Reject below follow the common pattern with tags "A"
                        ' and "R".
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If
                    'Reject
                Case "R"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If
                    'Clear
                Case "L"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other cases, Clear outside view mode does not change the tag.
                        ' The page stays in whatever mode it was in while ProcClearAction runs.
                        Call ProcClearAction()
                    End If
                    'Print
                Case "P"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    ' Print has no view-mode redirect. The tag is "P" only while ProcPrintAction
                    ' runs and is then restored from the snapshot, so printing from "M" leaves the
                    ' page back in "M".
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    'Get History
                Case "H"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' History, Get Draft and Get Unauthorised use the common pattern with tags
                        ' "H", "G" and "U" respectively.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If
                    'Get Draft
                Case "G"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If
                    'Get Un Auth
                Case "U"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If
                    'Execute
                Case "E"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")   'Register the Page action called.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' As with Print, the tag is "E" only for the duration of
                        ' ProcExecuteAction. In view mode, however, the redirect branch above
                        ' leaves the tag at "E".
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        ' Passes the one-character snapshot back, not the full earlier tag value.
                        Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every case except the Cancel exits. It also runs after a redirect, which
            ' was not ended, and after an unmatched code, so the latest tag and field values are
            ' persisted at the end of the request.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch Ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace. The
            ' Try block adds no handling of its own.
            Throw

        End Try
    End Function
#End Region

End Class
