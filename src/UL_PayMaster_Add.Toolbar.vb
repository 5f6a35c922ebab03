' Routes a one-letter toolbar action to the page's matching handler while keeping the screen's
' "evOprtnTag" operation tag in step. Most branches can first write a screen audit record. If the
' page is in view mode "V", the branch records the request in session, saves the entry columns and
' dataset fields, and redirects to the add page with the menu, screen, MPT and ACR values.
' Otherwise it sets the tag and calls the matching Proc handler on this page. The previous tag
' goes to ViewState first so print and execute can restore it.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTText
Imports OM
Imports WELNONOFRW
Imports TTDateWeb
Imports System.Web.Script.Serialization
Imports System.Web.Services

Partial Public Class UL_PayMaster_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Action is the toolbar code; blnFrmShowMsg True skips every audit insert, so a caller can
    ''' replay an action (for example after a message) without logging it twice. A code no Case
    ''' matches does nothing but the final storage refresh.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
#Region "Local Variables"

        ' strFnTlbrActnScrLoad only mirrors Action; the other four hold the hidden-field values
        ' that are copied into the redirect query string.
        Dim strmid As String
        Dim strScr As String
        Dim strMPT As String
        Dim strACR As String
        Dim strFnTlbrActnScrLoad As String
#End Region
        Try

            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Only the last character of the current tag is kept, so a tag of "M" gives
            ' PreTBAction "M". P and E put it back after their handler runs.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            strmid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)         'Getting MenuID from QueryString
            strScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)          'Getting ScreenName from QueryString
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)              'Getting MPT ID from Querystring
            ' Fourth hidden value; it is sent back as the ACR query parameter on every redirect
            ' below.
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Added for TLbr Auto button in Page Option
            strFnTlbrActnScrLoad = Action
            ' Each Case has the same shape: optional audit, then either a redirect out of view
            ' mode or a local handler call. Differences are noted on the cases that break it.
            Select Case strFnTlbrActnScrLoad
                ' Draft. Unlike most cases, the local path passes True as the third argument to
                ' FnChangeColValues, as Confirm does.
                Case "F"
                    ' The audit call uses the session's unique id and user id, the menu id (hidden
                    ' value 1) and today's date in the application date format. Only the last
                    ' argument, here "Draft", changes from case to case.
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Stores the requested code under the screen name plus "CALLED", so the
                        ' add page knows which action to start. HttpSessionState.Add overwrites an
                        ' existing key, so repeated clicks keep only the latest code.
                        Session.Add(strScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag change and the stored columns and fields must be saved before
                        ' redirecting, or the add page would load the old view-mode state.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Child pages add CHILD=YES so the target page opens in child mode; the
                        ' rest of the query string is identical.
                        If IsChildPage = True Then
                            ' Redirect with endResponse False does not stop execution. The method
                            ' goes on to the final AsgnEntColintoStorage and AsgnDsfldsintoSession
                            ' calls after the Select, so these two run twice on this path.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                ' View has no redirect branch. It always sets the tag to "V" and reopens the main
                ' page through ProcMainPgOpenAction.
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()
                ' Delete follows the common shape with ProcDeleteAction as its local handler.
                Case "D"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If
                ' Add follows the common shape with ProcAddAction as its local handler.
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If
                ' Modify follows the common shape with ProcEditAction as its local handler.
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If
                ' Cancel differs from the other cases: a non-child page in view mode redirects and
                ' returns at once, while a child page in view mode records the request and still
                ' falls through to ProcBtnUp below.
                Case "Z"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Leaves before the final storage refresh; the refresh already ran
                            ' just above, before the redirect.
                            Exit Function
                        End If
                    End If
                    ' On a child page Cancel never calls ProcCancelAction and never sets the tag
                    ' here. It moves up through ProcBtnUp and flags "BtnUp" in session.
                    If IsChildPage = True Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        ' This exit also skips the final storage refresh, so whatever ProcBtnUp
                        ' leaves is not copied back to storage by this method.
                        Exit Function
                    Else
                        'End added
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If
                ' Confirm. Like Draft, the local path passes True as the third FnChangeColValues
                ' argument before calling ProcConfirmAction.
                Case "C"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                ' Approval follows the common shape with ProcApprovalAction as its local handler.
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If
                ' Reject follows the common shape with ProcRejectAction as its local handler.
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If
                ' Clear redirects from view mode like the others, but its local path leaves the
                ' tag as it was and only calls ProcClearAction.
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call ProcClearAction()
                    End If
                ' Print is always handled on this page with no view-mode redirect. The tag is "P"
                ' only while ProcPrintAction runs.
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    ' Restores the saved tag: if the page was in "M" before, it goes "M" -> "P" ->
                    ' "M", so printing does not change the page's mode.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' History follows the common shape with ProcGetHistoryAction as its local handler.
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If
                ' GetDraft follows the common shape with ProcGetDraftAction as its local handler.
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If
                ' GetUnauthorised follows the common shape with ProcGetUnauthorised as its local
                ' handler.
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If
                ' Execute works like the others, except that its local path restores the saved tag
                ' afterwards, as Print does.
                Case "E"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    'Condition added
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strmid & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        ' Only the local path restores the tag. When the page was in view mode,
                        ' the redirect path leaves "E" stored for the add page.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every case that does not exit early, so the tag and field changes made by
            ' a handler are saved for the next request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch                                           'Any Exception in above, catch it here and handle it
            Throw
        End Try
    End Function

#End Region
End Class
