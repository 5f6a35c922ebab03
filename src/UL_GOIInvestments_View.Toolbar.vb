' Runs the page's toolbar commands, each given as a one-letter action code, and either handles the
' command on this page or sends the user to the add page. The current operation tag is read from
' the "evOprtnTag" column, and its last character is kept in ViewState so that Print and Execute
' can restore it afterwards. Most actions first write an audit row. When the page is in view mode
' ("V"), the action is stored in Session under the screen key, entity columns and dataset fields
' are persisted, and the user is redirected to StrAddPageName. Otherwise the tag is changed and
' the matching Proc handler runs here. After the Select, the same persistence calls run again
' unless the Cancel case exits early.
#Region "Imports"
Imports System.Web.UI
Imports OM = OM_CustInfo
Imports System.Web.UI.WebControls
Imports TTUtils
Imports [Shared]
Imports CustInfo.OM_CustInfo
Imports CustInfo.DAL_CustInfo
Imports CustInfo.GlobalVars_CustInfo
Imports CustInfo.GlobalDatatypes_CustInfo
Imports CustInfo.RuntimeException_CustInfo
Imports CustInfo.DataValidation_CustInfo
Imports TTTextImports = TTText.ASTextImports
Imports TTText
Imports System.Security.AccessControl
Imports TTDataValidateWeb
Imports Global_asax
Imports System.Web
Imports WELNONOFRW.FRW
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.HttpException
Imports System.Web.UI.HtmlTextWriter
Imports System.Data.SqlClient
Imports System.Math
Imports TTTextWeb
Imports System.Web.UI.TemplateControl
#End Region
Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

#Region "Button Triggers"

#Region "Function to call from Toolbar action"
    ''' <summary>
    ''' Dispatches one toolbar action code: F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. When
    ''' blnFrmShowMsg is True, every case skips its audit insert but otherwise behaves the same. No
    ''' value is ever assigned to the function result, so callers receive Nothing. An unknown code
    ''' matches no case, so only the persistence calls after the Select run.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Captures the tag's last character before any case overwrites it. For example, a tag
            ' of "M" stores "M" here, and the P and E branches write it back after their handler
            ' finishes.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            Dim evMnuId As String
            Dim evScr As String
            Dim evMpt As String
            Dim evAcrnm As String
            ' Positions 1 to 4 of HdnPageQryStrVal feed MID, SCR, MPT and ACR in the redirect
            ' URLs. The audit calls read position 1 again, which is the same value as evMnuId.
            evMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            evScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            evMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            evAcrnm = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Each case except V, P and Z follows the same two-way shape. If the current tag is
            ' "V", the code redirects to the add page carrying the action in Session. Otherwise it
            ' sets the tag and calls the local handler.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit row is keyed by session UNQID and evUsrId, takes the menu id
                        ' from hidden-field position 1, uses today's date formatted with
                        ' DateFormat, and is labelled with the action's name ("Draft" here).
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Draft")
                    End If
                    ' The tag is tested before it is changed on the next lines, so this check sees
                    ' the mode the page was in when the button was pressed.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key is the screen value plus "CALLED". For example, a screen
                        ' value of "INV01" stores "F" under "INV01CALLED", which the add page can
                        ' read. Session.Add overwrites an existing key of the same name.
                        Session.Add(evScr + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns and dataset fields are persisted before the redirect, so
                        ' the target page can pick up the record currently shown.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False as endResponse lets execution continue after the
                            ' redirect is set, so the persistence calls after End Select run a
                            ' second time. Child pages get the extra "&CHILD=YES" parameter. For
                            ' example: "...?ACR=x&MID=m&SCR=s&MPT=p&SCRTYP=t&CHILD=YES".
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm (C) are the only cases that pass True as the third
                        ' argument when setting the tag.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects and never checks the current tag. It always sets the tag to
                ' "V" and reopens the main page through ProcMainPgOpenAction.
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
                    ' Delete, Add and Modify, like the other redirecting cases, reach their
                    ' handler on this page only when the page is not already in view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' The delete handler runs after the tag is set to "D", so anything it
                        ' reads from evOprtnTag sees the new action.
                        ProcDeleteAction()


                    End If

                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' The add handler runs only when this page is already in an edit-type
                        ' mode. From view mode, Add always leaves through the redirect above.
                        ProcAddAction()
                    End If

                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()

                    End If

                ' Cancel differs from the other cases. Both of its early exits skip the
                ' persistence calls after the Select, and child pages always end through ProcBtnUp
                ' rather than ProcCancelAction.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' From view mode, only non-child pages redirect, with no CHILD parameter,
                        ' and then exit. A child page in view mode has already had its tag set to
                        ' "Z" and its data persisted, and then falls through to the child branch
                        ' below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    If IsChildPage = True Then
                        ' ProcBtnUp runs before the "BtnTriggered" session flag is set to "BtnUp".
                        ' The function then exits without the trailing persistence.
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Reached only by non-child pages that were not in view mode. They set the
                        ' tag to "Z" and run the page's cancel handler.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                Case "C"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Confirm")
                    End If
                    ' Confirm uses the same view-mode redirect as the other cases. When the page
                    ' is not in view mode, it sets the tag with True as the third argument, as
                    ' Draft does, before running the confirm handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()

                    End If
                Case "A"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Approval")
                    End If
                    ' Approval and Reject differ only in their audit label, session value and
                    ' handler. Both redirect from view mode and otherwise set the tag and run
                    ' locally.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others. In the local branch it does
                    ' not change the tag, so ProcClearAction runs with whatever tag the page
                    ' already had.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Because the tag is left untouched, a Clear pressed during Modify keeps
                        ' the tag "M" after the fields are cleared.
                        ProcClearAction()

                    End If

                ' Print never redirects and always returns the tag to its previous value. For
                ' example, a tag of "M" becomes "P" while ProcPrintAction runs and is then set
                ' back to "M".
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The restore reads the value saved in ViewState earlier in this call. If the
                    ' print handler throws, the restore is skipped and the tag stays "P".
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                    End If
                    ' History, GetDraft and GetUnauthorised each leave view mode by redirect.
                    ' Otherwise they set their own tag and load data through their handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()

                    End If
                
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' The get-draft handler runs with the tag set to "G". Unlike Print,
                        ' nothing restores the previous tag afterwards.
                        ProcGetDraftAction()

                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' The handler for unauthorised records is called with the tag set to "U",
                        ' and the tag keeps that value after it returns.
                        ProcGetUnauthorised()

                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "Execute")
                    End If
                    ' Execute restores the previous tag only in the local branch. From view mode
                    ' it redirects with the tag still set to "E".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evScr + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evAcrnm & "&MID=" & evMnuId & "&SCR=" & evScr & "&MPT=" & evMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' This restore mirrors the Print case, so after a successful execute the
                        ' page returns to its earlier mode, such as "M".
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select
            ' Runs after every case that neither exits early nor throws, including those that have
            ' set a redirect. Handlers' changes to entity columns and dataset fields are therefore
            ' stored before the response completes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Rethrows the caught exception unchanged with its original stack trace. Nothing is
            ' logged or restored here, so a failure leaves the tag at whatever value the case had
            ' set.
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
