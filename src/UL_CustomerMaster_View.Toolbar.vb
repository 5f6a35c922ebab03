' Routes the customer master page's toolbar clicks, each identified by a one-letter action code,
' to the matching processing routine. Unless the call comes from a message-display path, each
' click is first written to the audit trail. The current operation tag then chooses the route.
' From the main view tag "V", most actions save page state, record the requested action in session
' under the screen id, and redirect to the add page. In any other state the action is processed in
' place. The operation tag, read through FnRtnColValue and written through FnChangeColValues, is
' the shared state that links the steps, and page state is saved again after the dispatch.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.Services
Imports System.Web.Security.AntiXss
Imports System.Web.UI.WebControls
Imports System.DBNull
Imports OM_CustInfo
Imports System.Web.Script.Serialization

Partial Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page


#Region "ToolBar"
    ''' <summary>
    ''' To call toolbar grid functions based on toolbar button click events.
    ''' </summary>
    ''' <param name="Action">Toobar button which has been clicked</param>
    ''' <returns>None.</returns>
    ''' <remarks></remarks>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' The Catch only rethrows with a bare Throw, so any exception reaches the caller with its
        ' original stack and this block adds no handling of its own.
        Try
            If blnFrmShowMsg = False And (Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If
            ' Only the last character of the current tag is kept, so a tag of "M" stores "M". The
            ' snapshot is taken before any case below changes the tag, which lets the print and
            ' execute paths restore it afterwards. ViewState keeps it across postbacks.
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            'Page Query String Variables
            Dim StrEvPgMId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1) 'Main Page Id
            Dim StrEvPgScr As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) 'Screen Id
            Dim StrEvPgMpt As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3) 'Main Page Title
            Dim StrEvPgAcr As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) 'Menu Title

            ' An action code with no matching case gets no audit entry, tag change or redirect,
            ' and only reaches the two save calls after the Select.
            Select Case Action
                Case "F" 'Create Draft
                    ' Passing blnFrmShowMsg as True suppresses only this audit insert, and the
                    ' routing below runs the same either way. The audit row gets the session
                    ' unique id, the user id, the main page id, today's date in
                    ' Global_asax.DateFormat and a label naming the action.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' A tag of "V" means the main view is showing. Only from that state does the
                    ' click leave this page; in every other state the action is handled here. The
                    ' same split repeats in most cases below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen id followed by "CALLED", so a screen id of SC01
                        ' stores "F" under "SC01CALLED". This records which toolbar action led to
                        ' the add page.
                        Session.Add(StrEvPgScr & "CALLED", "F")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        ' Entity columns and dataset fields are saved after the tag change and
                        ' before the redirect, while this page still holds them.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            ' The child flag only appends CHILD=YES, and the rest of the URL is
                            ' the same as for a non-child page. Passing False to Response.Redirect
                            ' does not end the response, so execution continues past the Select
                            ' and the two save calls at the end run a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and confirm are the only cases that pass True as the third
                        ' argument of FnChangeColValues. Every other tag change in this method
                        ' passes False.
                        FnChangeColValues("evOprtnTag", Action, True) 'Set Operation Tag to retain message and process action.
                        ' Outside the main view, the draft is processed on this page with no
                        ' redirect.
                        ProcDraftAction()
                    End If
                ' The main page action does not check the current tag. It always sets the tag to
                ' "V" and reopens the main page, whether or not this is a child page.
                Case "V" 'Main Page
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                    ProcMainPgOpenAction()

                ' Delete follows the draft pattern: from the main view it saves state and
                ' redirects, and otherwise it sets the tag and deletes in place.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "D")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcDeleteAction()
                    End If
                ' Add uses the same split, calling ProcAddAction when the tag is not "V".
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "N")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcAddAction()
                    End If
                ' Modify uses the same split, calling ProcEditAction when the tag is not "V".
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "M")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcEditAction()
                    End If
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' Cancel differs from the other cases. From the main view, only a non-child
                    ' page redirects, and it leaves through Exit Function, which skips the two
                    ' save calls after the Select.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "Z")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page gets here whether or not the tag was "V", and if it was, the
                    ' tag is already "Z" at this point. ProcBtnUp runs and BtnTriggered is set in
                    ' session, then Exit Function again skips the final save calls.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' A non-child page outside the main view cancels in place, and the final
                        ' save calls still run.
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcCancelAction()
                    End If

                ' Confirm, approval and reject all follow the redirect-or-process split, each
                ' calling its own routine in place.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "C")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True) 'Set Operation Tag to retain message and process action.
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' From the main view, approval saves state and redirects like the other cases.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "A")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' From the main view, reject saves state and redirects like the other cases.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "R")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear still redirects from the main view, like the other cases.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "L")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Clear is the only in-place branch that calls its routine without first
                        ' setting the tag, so the tag keeps its earlier value.
                        ProcClearAction()
                    End If
                ' Print never redirects, even from the main view, and it never checks the child
                ' flag.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    'Page Change Of State Variables
                    FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                    ' The tag is "P" only while ProcPrintAction runs. It is then put back from the
                    ' snapshot, so a tag of "M" before the click becomes "P" during printing and
                    ' "M" again afterwards.
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False) 'Set Operation Tag to show tool bar messages

                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History, get draft and get unauthorised use the same redirect-or-process
                    ' split.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcGetHistoryAction()
                    End If
                Case "G"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' From the main view, get draft records "G" in session, saves state and
                    ' redirects.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' From the main view, get unauthorised records "U" in session, saves state and
                    ' redirects.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute redirects from the main view like the other cases.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrEvPgScr & "CALLED", "E")
                        'Page Change Of State Variables
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to show tool bar messages
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrEvPgAcr & "&MID=" & StrEvPgMId & "&SCR=" & StrEvPgScr & "&MPT=" & StrEvPgMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' In place, execute mirrors print. The tag is "E" while ProcExecuteAction
                        ' runs and is then restored from the snapshot. The redirect branch leaves
                        ' the tag as "E".
                        FnChangeColValues("evOprtnTag", Action, False) 'Set Operation Tag to retain message and process action.
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False) 'Set Operation Tag to show tool bar messages
                    End If
            End Select
            ' These calls run after every case except the two cancel exits. They also run after a
            ' redirect, because the redirect does not stop execution.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
