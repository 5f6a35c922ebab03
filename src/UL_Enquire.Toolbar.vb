' Routes a one-letter toolbar action code to the page's operation handlers and keeps the page's
' operation tag ("evOprtnTag") in step with it. Each action first writes an audit record, unless
' the caller marks the call as coming from a message. If the page is in view mode (tag "V"), the
' action code is parked in Session under the screen id plus "CALLED", the page state is saved, and
' the browser is redirected to StrAddPageName with a query string rebuilt from the hidden page
' field. Otherwise the matching Proc handler runs in place. The entity collection and dataset
' fields are saved again once the dispatch finishes.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports TTUtils
Imports System.Web.UI
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.HttpContext
Imports System.Web.Configuration
Imports System.Web.UI.WebControls
Imports System.Net.Mail
Imports System.Data.OleDb
Imports Microsoft.Web
Imports System.Web.UI.HtmlControls
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports DAL_CustInfo
Imports System.Web.Script.Services
Imports TTDateWeb
Imports TTText
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.ScriptManager
Imports System.Data.Common
Imports TTDataAccess
Imports WELNONOFRW




Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

#Region "Tool Bar Related Functions"

    ''' <summary>
    ''' Takes an action code such as "F", "V", "D", "N", "M", "Z", "C", "A", "R", "L", "P", "H",
    ''' "G", "U" or "E", and dispatches it; when blnFrmShowMsg is True the audit insert is skipped
    ''' but everything else runs the same; no return value is assigned, so callers always receive
    ''' Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim strMnuId As String = Nothing
            Dim strScrId As String = Nothing
            Dim strMPT As String = Nothing
            Dim strACR As String = Nothing
            ' Captures the last character of the tag before any case changes it; only Print and
            ' Execute read it back, to put the page into its earlier mode once their handler has
            ' finished.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The four pieces of HdnPageQryStrVal (menu id, screen id, MPT, ACR) are read once
            ' here and reused in every redirect URL below.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' A code with no matching Case skips straight to the storage calls after the Select,
            ' so only the PreTBAction record and the final save take effect.
            Select Case Action

                Case "F" 'Draft'

                    ' Audit rows pass the unique id and user id from Session, piece 1 of the
                    ' hidden field, today's date formatted with Global_asax.DateFormat, and a
                    ' label that differs per case, here "Draft".
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    ' Tag "V" selects the redirect path, shared by most cases: record the action,
                    ' switch the tag, save, then move to the add page where the stored action can
                    ' be picked up.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' With screen id "S7" the key is "S7CALLED" and holds "F"; Session.Add
                        ' replaces any value already stored under that key.
                        Session.Add(strScrId + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)                   'Changing OperationTag to Draft Value
                        ' The tag is changed before these two saves, so the stored state already
                        ' carries the new operation code when the redirected page reads it.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Example: ACR "A1", menu "M5", screen "S7", MPT "T" and StrScrType
                            ' "E" on a child page give StrAddPageName +
                            ' "?ACR=A1&MID=M5&SCR=S7&MPT=T&SCRTYP=E&CHILD=YES". Passing False lets
                            ' the request go on, so control reaches the final saves after the
                            ' Select.
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Draft passes True as the third argument to FnChangeColValues, as Confirm
                        ' does; every other in-place branch passes False.
                        FnChangeColValues("evOprtnTag", Action, True)                    'Changing OperationTag to Draft Value
                        ProcDraftAction()
                    End If

                Case "V" 'View'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")

                    ' View has no redirect branch, so it always switches the tag and reopens the
                    ' main page in place, whatever the current mode.
                    FnChangeColValues("evOprtnTag", Action, False)                      'Changing OperationTag to View Value
                    ProcMainPgOpenAction()

                Case "D" 'Delete'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")

                    ' Delete follows the same view-mode redirect pattern, storing "D" for the add
                    ' page to act on.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Delete Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)                   'Changing OperationTag to Delete Value
                        ' Outside view mode the tag is already switched to "D" when
                        ' ProcDeleteAction runs, so the handler sees the delete mode.
                        ProcDeleteAction()
                    End If

                Case "N" 'ADD'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")

                    ' Add in view mode stores "N" and redirects; in any other mode ProcAddAction
                    ' runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)          'Changing OperationTag to Add Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)          'Changing OperationTag to Add Value
                        ProcAddAction()
                    End If

                Case "M" 'Modify'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")

                    ' Modify uses the same split, storing "M" before the redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Edit Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)           'Changing OperationTag to Edit Value
                        ProcEditAction()
                    End If

                Case "Z" 'Cancel'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    ' Cancel differs from the other cases: in view mode the redirect happens only
                    ' on a non-child page, and a child page instead falls through to the button-up
                    ' step below with the tag already set to "Z".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Cancel Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then ' call up operation
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                            ' Leaving here skips the final storage calls, which the redirect
                            ' branch has already made.
                            Exit Function
                        End If
                    End If

                    ' On a child page this runs whether or not the tag was "V", so Cancel there
                    ' always ends in ProcBtnUp rather than ProcCancelAction.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' The flag is set after ProcBtnUp has run, and the early exit skips the
                        ' final saves after the Select.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' A non-child page reaches this point only when the tag was not "V",
                        ' because the view-mode branch has already exited.
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Cancel Value
                        ProcCancelAction()
                    End If

                Case "C" 'Confirm'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Confirm Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Confirm, like Draft, passes True to FnChangeColValues before its
                        ' in-place handler.
                        FnChangeColValues("evOprtnTag", Action, True)           'Changing OperationTag to Confirm Value
                        ProcConfirmAction()
                    End If

                Case "A" 'APPROVAL'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Approval Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Approval Value
                        ' Approval and Reject (below) differ only in the stored code and the
                        ' handler they call.
                        ProcApprovalAction()
                    End If

                Case "R" 'REJECT'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Reject Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)           'Changing OperationTag to Reject Value
                        ProcRejectAction()
                    End If

                Case "L" 'CLEAR'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")

                    ' Clear redirects from view mode like the other actions.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Clear Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' This in-place branch calls ProcClearAction without switching the tag
                        ' first, so the handler sees the page's current mode.
                        ProcClearAction()
                    End If

                Case "P" 'PRINT'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")

                    ' Print never redirects: it sets the tag to "P" for the handler and then puts
                    ' back the saved previous code, so printing leaves the page in the mode it was
                    ' in.
                    FnChangeColValues("evOprtnTag", Action, False)                   'Changing OperationTag to Print Value
                    ProcPrintAction()
                    ' The code restored is the single character saved in ViewState at the top of
                    ' the method.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False) 'Getting Previous Operation Mode

                Case "H" 'HISTORY'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    ' History stores "H" and redirects from view mode; otherwise it loads history
                    ' in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)           'Changing OperationTag to History Value 
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to History Value
                        ProcGetHistoryAction()
                    End If

                Case "G" 'GET DRAFT'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    ' Get Draft follows the same pattern with code "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to GetDraft Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)           'Changing OperationTag to GetDraft Value
                        ProcGetDraftAction()
                    End If

                Case "U" 'Get Unauthorised'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    ' Get Unauthorised follows the same pattern with code "U".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to GetUnauthorised Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)           'Changing OperationTag to GetUnauthorised Value
                        ProcGetUnauthorised()
                    End If

                Case "E" 'Excute'

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")

                    ' Execute in view mode redirects like the others; the tag is not restored on
                    ' that path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)               'Changing OperationTag to Execute Value
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strACR + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)           'Changing OperationTag to Execute Value
                        ProcExecuteAction()
                        ' Only the in-place Execute path restores the previous tag, as Print does,
                        ' after ProcExecuteAction finishes.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False) 'Getting Previous Operation Mode
                    End If

            End Select
            ' Runs after every case that does not exit early, including the redirect branches,
            ' because their redirects do not end the response; Cancel's two early exits are the
            ' only paths that skip it.
            AsgnEntColintoStorage()    'Assigning all Datasource values to storage collection
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
