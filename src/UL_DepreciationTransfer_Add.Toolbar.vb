' Dispatches the page's single-letter toolbar actions and routes each to its handler.
' FnToolbarActions first writes an audit row, unless told not to. It then checks the current
' operation tag: when the tag is "V", the page saves its entity and session data, records the
' chosen letter in session under the screen id, and redirects to StrAddPageName with the values
' held in the hidden query-string field. Otherwise it sets the tag to the letter and calls the
' matching Proc handler. The tag is read through FnRtnColValue and written through
' FnChangeColValues, and the previous tag's last character is kept in ViewState so print and
' execute can restore it.
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Web.Security.AntiXss

Imports System.Data.SqlClient

Imports Microsoft.VisualBasic
Imports SBXMLRW
Imports SBUtil.Util
Imports SBValidator.Validator
Imports SBExceptionHandler.ExceptionPublisher
Imports SBAccessControlMang.AccessControl
Imports SBDate.DateManagement
Imports SBXMLMap
Imports SBI18n.I18n
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.Services
Imports System.Web
Imports TTDateWeb.date_web
Imports WELNONOFRW
Imports TTAuditTrail

Imports TTDataAccess.ConnectionManagement
Imports TTtext.text_web

Imports OM_CustInfo.clsCustInfo
Imports DAL_CustInfo.clsCustInfo

Partial Public Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page

#Region "EvAction"

    ''Change for Button Problem 20060310
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        ' Handled letters are F, V, D, N, M, Z, C, A, R, L, P, H, G, U and E. Any other letter
        ' matches no case and only reaches the two storage calls after the Select. Passing
        ' blnFrmShowMsg as True suppresses the audit row in every case and changes nothing else.
        Try

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Only the last character of the tag is saved, and it is saved before any branch
            ' changes the tag. Print and execute read it back afterwards. For example, a tag of
            ' "V" stores "V", and after printing the tag is set back to "V".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            Dim strMID As String, strSID As String, strMPT As String, strACR As String

            ' Positions 1 to 4 of the hidden field are read as MID, SCR, MPT and ACR, and each
            ' redirect URL puts them back under those names. Position 1 is also what every audit
            ' call receives.
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strSID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Unless a case says otherwise, it follows one pattern: an optional audit row, then
            ' either the view-mode redirect path or the in-place handler path.
            Select Case Action

                Case "F"
                    ' The audit call gets the session UNQID, the literal "Screen", the session
                    ' user id, hidden value 1, today's date formatted with Global_asax.DateFormat,
                    ' and an action label, here "Draft".
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    End If

                    ' When the tag is "V", the draft action is not run on this page. The state is
                    ' saved, the letter is left in session, and the browser is sent to
                    ' StrAddPageName.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' Session.Add overwrites an existing key, so the entry always holds the
                        ' latest letter. For example, SCR "S01" with action F leaves
                        ' Session("S01CALLED") = "F".
                        Session.Add(strSID & "CALLED", "F")
                        ' The tag is set before AsgnEntColintoStorage and AsgnDsfldsintoSession,
                        ' so anything those two calls save is taken after the change.
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' A child page gets CHILD=YES appended, and the other parameters are
                        ' identical. Redirect is passed False, so the response is not ended and
                        ' execution carries on to the storage calls after the Select.
                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' Draft, like Confirm, passes an extra True to FnChangeColValues that the
                        ' other branches do not. Keep that argument when editing either branch.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' V has no redirect path. It always sets the tag to V and runs
                ' ProcMainPgOpenAction on this page.
                Case "V"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")

                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete uses the audit label "Delete" and follows the shared pattern.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")

                    End If

                    ' From view mode the letter D is recorded, and the page redirects instead of
                    ' deleting here.
                    If FnRtnColValue("evOprtnTag") = "V" Then


                        Session.Add(strSID & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else


                        ' The tag is set to D before ProcDeleteAction, so the handler runs with
                        ' the delete tag in place.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()

                    End If

                ' Add (N, audit label "Add") follows the shared pattern and ends in ProcAddAction
                ' when not in view mode.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSID & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()

                    End If

                ' Modify (M, audit label "Modify") follows the shared pattern and ends in
                ' ProcEditAction when not in view mode.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSID & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()

                    End If

                ' Cancel (Z) departs from the shared pattern in three ways: it exits early, it
                ' never adds CHILD=YES, and it has a separate path for child pages.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    End If
                    ' In view mode the tag becomes Z and state is saved. A non-child page then
                    ' redirects and leaves at once, skipping the storage calls after the Select. A
                    ' child page does not redirect here and falls through.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSID & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Not (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If

                    End If
                    ' On any child page, cancel runs ProcBtnUp, sets Session("BtnTriggered") to
                    ' "BtnUp" and exits. It makes no further tag change here and skips the storage
                    ' calls at the end.
                    If IsChildPage Then

                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function

                    End If

                    ' This point is reached only on a non-child page whose tag was not "V".
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()

                ' Confirm (C, audit label "Confirm") follows the shared pattern.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSID & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' The extra True matches the Draft branch. ProcConfirmAction runs after
                        ' the tag is set to C.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()

                    End If

                ' Approval (A) follows the shared pattern and ends in ProcApprovalAction when not
                ' in view mode.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()

                    End If
                ' Reject (R) follows the shared pattern and ends in ProcRejectAction when not in
                ' view mode.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()

                    End If

                ' Clear (L, audit label "Clear") redirects from view mode like the others.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Outside view mode, ProcClearAction runs without a FnChangeColValues
                        ' call, so the tag keeps the value it had before the click.
                        ProcClearAction()


                    End If
                ' Print has no view-mode check, so it never redirects and always runs in place.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")

                    End If

                    ' The tag reads P only while ProcPrintAction runs. The next line puts back the
                    ' character saved in ViewState. For example, an "M" tag becomes P for printing
                    ' and then M again.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' History (H) follows the shared pattern and ends in ProcGetHistoryAction when not
                ' in view mode.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()

                    End If
                ' GetDraft (G) follows the shared pattern and ends in ProcGetDraftAction when not
                ' in view mode.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()

                    End If
                ' GetUnauthorised (U) follows the shared pattern and ends in ProcGetUnauthorised
                ' when not in view mode.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()

                    End If
                ' Execute (E) follows the shared pattern, except that its in-place path restores
                ' the previous tag, as Print does.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")

                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType & "&" & "CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?" & "ACR=" & strACR & "&" & "MID=" & strMID & "&" & "SCR=" & strSID & "&" & "MPT=" & strMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is E only during ProcExecuteAction. Afterwards it returns to the
                        ' last character saved at the start of the call.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' These calls run for every case that does not Exit Function, including cases that
            ' just issued a redirect, because Redirect with False lets the request continue. After
            ' a redirect, state is therefore saved a second time.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, so callers
            ' see the failure from the handler that raised it.
            Throw
        End Try

    End Function


#End Region


End Class
