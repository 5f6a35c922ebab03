' Routes a one-letter toolbar action code for this page to its matching handler, first writing a
' screen audit entry unless the call comes back from a message prompt. The current operation tag,
' read through FnRtnColValue("evOprtnTag"), decides the path. When the tag is "V", most actions
' store the requested code in session under the screen id plus "CALLED", save page state into
' storage and session, and redirect to StrAddPageName. Otherwise the tag is set to the action and
' the handler runs on this page. Print and Execute put the earlier tag back afterwards from
' ViewState, and most paths end by saving entity columns and dataset fields again.
#Region " Imports "

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Math
Imports STransferIFSDtls
Imports TTUtils
Imports TTDBCon
Imports System.Web
Imports OMUL_Cersai_Bulk
Imports OMCustomer
Imports System.Web.Services
Imports System.Web.Script.Services
Imports DLCustomer
Imports TTTabControl
Imports WELNONO.Global_asax

#End Region
Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page


#Region "Declaration "


#End Region


#Region "ToolBarActions"
    ''' <summary>
    ''' Action is expected to be one of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E; any other
    ''' value matches no case, and only the trailing storage calls run. Passing blnFrmShowMsg as
    ''' True skips every audit write, so replaying an action after a message adds no second audit
    ''' entry.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' The four values come from fixed positions 1 to 4 of HdnPageQryStrVal and are reused
            ' as MID, SCR, MPT and ACR in every redirect query string.
            Dim _MnuId, _Acr, _ScrId, _MenuPath As String

            'If coming from Error Message,Pre previous button actions should be taken
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Only the last character of the current tag is kept, and it is captured before any
            ' case changes the tag, so Print and Execute can restore it. For example, a tag of "V"
            ' stores "V", and after a Print the tag reads "V" again.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The audit calls below read position 1 again directly rather than reusing _MnuId, so
            ' both always hold the same value.
            _MnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            _ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            _MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            _Acr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Cases F, D, N, M, C, A, R, H, G, U and E share one shape: an optional audit entry,
            ' then either a redirect from view mode or setting the tag and running the handler on
            ' this page.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit entry takes the session's unique id and user id, the value at
                        ' position 1, today's date formatted with DateFormat, and a per-action
                        ' label; Draft is the label for F.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Draft")
                    End If

                    ' From the view screen the action does not run here. Instead the code is
                    ' stored in session under the screen id followed by CALLED, so a screen id S1
                    ' gives key S1CALLED with value F. State is then saved, and the request is
                    ' redirected.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Storage and session are written before the redirect. The same two calls
                        ' run again after the Select, because Redirect is called with endResponse
                        ' False, which lets this method keep running to its end.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' CHILD=YES is appended only when IsChildPage is true, so child mode
                            ' is carried in the redirect query string.
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else

                        ' F and C are the only cases that pass True as the third argument to
                        ' FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()

                    End If

                ' View never redirects. It sets the tag to V and reopens the main page through
                ' ProcMainPgOpenAction, so any later toolbar click from this state takes the
                ' redirect branches.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Delete")
                    End If
                    ' Delete from view mode redirects; otherwise ProcDeleteAction runs here with
                    ' the tag set to D.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Add")
                    End If
                    ' Add follows the same view-mode redirect rule; outside view mode
                    ' ProcAddAction runs with the tag set to N.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Modify")
                    End If
                    ' Modify redirects from view mode; otherwise ProcEditAction runs with the tag
                    ' set to M.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Cancel")
                    End If
                    ' In view mode, Cancel redirects and exits only on a parent page. On a child
                    ' page it still stores the code and saves state, but does not redirect and
                    ' falls through to ProcBtnUp below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                            ' Exit Function skips the trailing storage calls, which already ran in
                            ' this branch.
                            Exit Function
                        End If
                    End If

                    ' On a child page Cancel never reaches ProcCancelAction and never sets the
                    ' tag. Instead ProcBtnUp runs and session BtnTriggered becomes BtnUp.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        ' Leaving here skips the trailing storage calls for child pages.
                        Exit Function
                    Else
                        ' Only a parent page outside view mode sets the tag to Z and runs
                        ' ProcCancelAction.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Confirm")
                    End If
                    ' Confirm redirects from view mode; otherwise the tag is set to C and
                    ' ProcConfirmAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Approval")
                    End If
                    ' Approval redirects from view mode; otherwise ProcApprovalAction runs with
                    ' the tag set to A.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Reject")
                    End If
                    ' Reject redirects from view mode; otherwise ProcRejectAction runs with the
                    ' tag set to R.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(_ScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Clear")
                    End If

                    ' Clear redirects from view mode like the other actions.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(_ScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        ' Outside view mode Clear runs ProcClearAction without changing the tag,
                        ' so the operation stays as it was.
                        ProcClearAction()
                    End If
                Case "P" 'Print
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Print")
                    End If
                    ' Print never redirects, even from view mode. The tag is P only while
                    ' ProcPrintAction runs, and is then reset from PreTBAction captured at the
                    ' top.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()

                    ''To get the Previous Operation as Current Operation 
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H" 'Get History
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                    End If
                    ' History redirects from view mode; otherwise ProcGetHistoryAction runs with
                    ' the tag set to H.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(_ScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()

                    End If

                Case "G" 'Get Draft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                    End If
                    ' Get Draft redirects from view mode; otherwise ProcGetDraftAction runs with
                    ' the tag set to G.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(_ScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U" 'Get Unauthorised
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                    End If
                    ' Get Unauthorised redirects from view mode; otherwise ProcGetUnauthorised
                    ' runs with the tag set to U.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(_ScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()

                    End If
                Case "E"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Execute")
                    End If
                    ' Execute redirects from view mode like the other actions.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(_ScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & _Acr & "&MID=" & _MnuId & "&SCR=" & _ScrId & "&MPT=" & _MenuPath & "&SCRTYP=" & StrScrType & "", False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Outside view mode, Execute puts the earlier tag back after
                        ' ProcExecuteAction, as Print does. For example, a tag of M before Execute
                        ' is M again afterwards.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select

            ''Set the Session For the controls
            AsgnEntColintoStorage()
            ' This runs after every case that does not exit early, so storage and session reflect
            ' the final tag, including a tag restored after Print or Execute.
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace, so the
            ' caller handles any failure. Session values and tags changed before the error are
            ' left as they were set.
            Throw
        End Try
    End Function
#End Region

End Class
