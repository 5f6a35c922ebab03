' Dispatches a single-letter toolbar action for the benefit add page to the matching Proc handler,
' making an audit call first unless blnFrmShowMsg is True. Most letters take one of two paths.
' When the current evOprtnTag value is V, the letter is stored in session under the called
' screen's key, the tag is changed, entity and dataset fields are pushed to storage and session,
' and the browser is sent to StrAddPageName. Otherwise the tag is changed in place and the handler
' runs on this page. The previous tag letter is kept in ViewState so Print and Execute can restore
' it afterwards. Except where the cancel branch jumps out, storage and session are written again
' after the dispatch.
Option Strict Off

Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplicationState
Imports System.Web.HttpApplication
Imports System.Web.Configuration
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.Services
Imports System.Web.Services.WebService
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls.HtmlControl
Imports System.Web.UI.HtmlControls.HtmlGenericControl
Imports System.Web.UI.HtmlControls.HtmlImage
Imports System.Web.UI.HtmlControls.HtmlContainerControl
Imports System.Web.UI.HtmlControls.HtmlInputControl
Imports System.Web.UI.HtmlControls.HtmlInputCheckBox
Imports System.Web.UI.HtmlControls.HtmlInputFile
Imports System.Web.UI.HtmlControls.HtmlInputHidden
Imports System.Web.UI.HtmlControls.HtmlInputImage
Imports System.Web.UI.HtmlControls.HtmlInputText
Imports System.Web.UI.HtmlControls.HtmlSelect
Imports System.Web.UI.HtmlControls.HtmlTable
Imports System.Web.UI.HtmlControls.HtmlTableCell
Imports System.Web.UI.HtmlControls.HtmlTableRow
Imports System.Web.UI.HtmlControls.HtmlTextArea
Partial Public Class UL_PerBenefit_Add
    Inherits System.Web.UI.Page

#Region "Handling Toolbar Actions"

    ''' <summary>
    ''' Action is the one-letter toolbar code. A letter not listed in the Select matches no case, so
    ''' its only effects are the ViewState write and the final storage and session refresh.
    ''' blnFrmShowMsg only decides whether the audit call is made; the rest of each branch runs the
    ''' same either way.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' These four strings hold the positional pieces of HdnPageQryStrVal that are sent back
            ' as MID, SCR, MPT and ACR when a branch redirects.
            Dim StrMPT, StrCalledScrID, StrMenuId, StrAcRw As String
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Captures the last character of the tag before any branch changes it. For example,
            ' with the tag at V, Print sets it to P, runs ProcPrintAction, and then writes V back
            ' from this entry, so the page returns to its earlier mode.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Position 1 becomes MID, 2 becomes SCR, 3 becomes MPT and 4 becomes ACR in every
            ' redirect URL below. The audit calls read position 1 from the hidden field again on
            ' their own.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrCalledScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcRw = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each letter maps to one audit label and one handler. V and P never redirect and skip
            ' the V-tag check. The other letters redirect only when the current tag is V.
            Select Case Action
                Case "F"
                    ' The audit call passes the session's UNQID and evUsrId, the menu id, and
                    ' today's date formatted with Global_asax.DateFormat. Only the last argument
                    ' differs between branches; here it is Draft.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' While the tag is V, the action is not run on this page. It is handed to the
                    ' add page through session state and a redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key is the called screen id followed by CALLED, so screen id
                        ' 101 gives the key 101CALLED holding F. Session.Add overwrites an
                        ' existing value under that key. Tag and field values are saved before the
                        ' redirect so that they are in place when the add page loads.
                        Session.Add(StrCalledScrID & "CALLED", "F") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        ' Child pages add CHILD=YES to the query string; apart from that, both
                        ' URLs are identical.
                        If IsChildPage Then
                            ' Passing False to Redirect does not end the response. Execution
                            ' therefore continues past the Select and runs the storage and session
                            ' refresh at the end a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument when setting the tag.
                        FnChangeColValues("evOprtnTag", Action, True) : ProcDraftAction()
                    End If
                Case "V"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    ' View always sets the tag to V and calls ProcMainPgOpenAction on this page,
                    ' whatever the tag was before.
                    FnChangeColValues("evOprtnTag", Action, False) : ProcMainPgOpenAction()
                ' Delete follows the Draft pattern but passes False when setting the tag, and on
                ' the in-page path it calls ProcDeleteAction.
                Case "D"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "D") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else : FnChangeColValues("evOprtnTag", Action, False) : ProcDeleteAction()
                    End If
                ' Add uses the same two paths; from a non-V tag it sets the tag to N and calls
                ' ProcAddAction here.
                Case "N"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "N") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else : FnChangeColValues("evOprtnTag", Action, False) : ProcAddAction()
                    End If
                ' Modify stores M under the screen's CALLED key before redirecting, or calls
                ' ProcEditAction on this page.
                Case "M"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "M") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else : FnChangeColValues("evOprtnTag", Action, False) : ProcEditAction()
                    End If
                ' Cancel is the one branch that can leave early. From a V tag on a top-level page
                ' it redirects and jumps straight to the exit, so the final refresh is skipped.
                Case "Z"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "Z") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        ' In a single-line If, every statement after Then belongs to it, so the
                        ' GoTo runs only together with the redirect. A child page with a V tag
                        ' falls through to the next check with the tag already set to Z.
                        If Not IsChildPage Then Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False) : GoTo Precautionary_Exit
                    End If
                    ' A child page never reaches ProcCancelAction. It calls ProcBtnUp, sets
                    ' BtnTriggered to BtnUp in session and exits without the final refresh. Only a
                    ' non-child page sets the tag to Z and cancels.
                    If IsChildPage = True Then : ProcBtnUp() : Session("BtnTriggered") = "BtnUp" : GoTo Precautionary_Exit
                    Else : FnChangeColValues("evOprtnTag", Action, False) : ProcCancelAction()
                    End If
                Case "C"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "C") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm sets the tag with True, like Draft, before ProcConfirmAction
                        ' runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval is written out on separate lines but keeps the same order as the
                ' compact branches: session key, tag, storage, session, then redirect.
                Case "A"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                ' Reject redirects from a V tag, or sets the tag to R and calls ProcRejectAction.
                Case "R"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "R") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else : FnChangeColValues("evOprtnTag", Action, False) : ProcRejectAction()
                    End If
                Case "L"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "L") : FnChangeColValues("evOprtnTag", Action, False) : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Clear calls ProcClearAction without changing the tag, so the tag keeps
                        ' the letter it had before the click.
                        ProcClearAction()
                    End If

                Case "P"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    ' Print has no V-tag redirect. The tag is P only while ProcPrintAction runs
                    ' and is then set back to the letter saved in PreTBAction.
                    FnChangeColValues("evOprtnTag", Action, False) : ProcPrintAction() : FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                Case "H"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    ' History, GetDraft, GetUnauthorised and Execute repeat the redirect-or-run
                    ' pattern, each with its own letter and handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Unlike Print, Execute restores the previous tag only on the in-page path. A
                ' redirect from V leaves the tag at E.
                Case "E"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrCalledScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcRw & "&MID=" & StrMenuId & "&SCR=" & StrCalledScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Restoring from PreTBAction means a tag of M before Execute is M again
                        ' once ProcExecuteAction returns.
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    End If
            End Select
            ' Runs after every branch that did not jump to Precautionary_Exit, including the
            ' redirect paths and unknown letters. Storage and session are therefore written again
            ' after the handler has run.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

' This is the target of both cancel-branch jumps that bypass the final refresh.
Precautionary_Exit: Exit Function
        Catch
            ' Any exception is rethrown with its original stack trace. The catch does no cleanup,
            ' so a failure inside a handler leaves the tag at whatever value was last set.
            Throw
        End Try
    End Function

#End Region

End Class
