Imports System.Data
Imports System.Data.SqlClient
Imports TTdataaccess.TTDBCom
Imports TTDBCRUD.TTCRUDFuncs_V3
Imports TTSEC.TTFuncs
Imports System.Web.UI.WebControls
Imports Microsoft.Web.UI.WebControls
Imports System.Web.Mail
Imports TTFuncsV1.TTDates
Imports TTFuncsV1.TTCStr
Imports System.Web
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Web.UI.HtmlControls
Imports OMTRManager
Imports System.Web.HttpServerUtility
Imports System.Security.Permissions

Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Keeps the page's per-screen state between requests and runs its toolbar actions. The state
    ''' is a 24-slot array of name/value Collections (ColnEntVar) plus the dsFlds DataSet, both
    ''' stored in Session under keys built from the screen id. That id is field 2 of the
    ''' pipe-separated HdnPageQryStrVal. The Up and Close buttons look up a parent or top menu row,
    ''' build its link and register a startup script that calls the client function FnLinkUp. Each
    ''' action procedure calls one Fn...Values function and branches on whether the result equals
    ''' "-1": the "-1" branch runs the action's follow-up and shows a fixed message code with True,
    ''' and any other result shows the ToolTxt text with False. Every method rethrows exceptions
    ''' unchanged.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim with upper bound 23 gives 24 slots, indexes 0 to 23. Each slot holds two items
            ' keyed "INNERTEXT" (the value) and "NAME" (the label), so adding a variable means
            ' raising this bound as well.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            ColnEntVar(4) = New Collection
            ' FnRetPageHdnVal reads positions of HdnPageQryStrVal: 1 is the menu id, 2 the screen
            ' id and 4 the access rights. Position 3, the menu path, is used in ProcAsgnEntValues.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z". The record status, task name, special and session
            ' values and the three modification fields start as empty strings.
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            ColnEntVar(17) = New Collection
            ' The ASP.NET session id stands in as the per-user unique id.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )


            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )
        Catch Ex As Exception
            Throw
        End Try
    End Sub

#Region "Tool Bar Functions Procedures"
    Private Sub ProcBtnUp()
        Try
            Dim dsUpMnu As New DataSet
            Dim StrUpMnuLink, StrUpMnuType, StrLoadScript, StrHdnQryVal As String
            ' The first argument joins the screen id, the user id and the current time of day, so
            ' it differs on each call. For example, screen "S01" and user "U1" at 10:15:30.1234567
            ' give "S01U110:15:30.1234567". The other arguments are the menu id, the user and the
            ' job role.
            dsUpMnu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' Only the table count is checked. If the first table has no rows, Rows(0) throws, and
            ' the Catch rethrows that exception.
            If dsUpMnu.Tables.Count > 0 Then
                Dim drowToCopy As DataRow
                drowToCopy = dsUpMnu.Tables(0).Rows(0)
                ' The page's own four fields are saved here because HdnPageQryStrVal is
                ' overwritten with the parent menu's fields, letting FnRetPageHdnVal read them
                ' while the link is built. The saved value is restored after the link is built, so
                ' the page keeps its own menu context.
                StrHdnQryVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drowToCopy("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drowToCopy("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drowToCopy("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drowToCopy("AccessRights").Trim, "String")
                Dim StrStatusMenuLink As String
                StrStatusMenuLink = FnChkDBNull(drowToCopy("link").Trim, "String")
                StrUpMnuType = FnChkDBNull(drowToCopy("MnuType").Trim, "String")
                ' A row of type "M" uses its link as it is. Any other type appends ACR, MID, SCR
                ' and MPT from positions 4, 1, 2 and 3. For example, link "X.aspx" with fields
                ' "10|S2|Path|RW" becomes "X.aspx?ACR=RW&MID=10&SCR=S2&MPT=Path".
                If StrUpMnuType = "M" Then
                    StrUpMnuLink = StrStatusMenuLink
                Else
                    StrUpMnuLink = StrStatusMenuLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrHdnQryVal
                drowToCopy = Nothing
                StrLoadScript = "<SCRIPT language='javascript'>FnLinkUp('" + CStr(StrUpMnuLink) + "')</SCRIPT>"
                ' The script is registered under the key "UpMenu", so only one Up navigation
                ' script is emitted per page.
                RegisterStartupScript("UpMenu", StrLoadScript)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as ProcBtnUp but uses the top-menu lookup and the key "CloseMenu". It
    ''' also navigates through FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsTopMenu As New DataSet
            Dim StrTopMnuLink, StrTopMnuType, StrLoadScript, StrHdnQryVal As String
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopMenu.Tables.Count > 0 Then
                Dim drowToCopy As DataRow
                drowToCopy = dsTopMenu.Tables(0).Rows(0)
                ' HdnPageQryStrVal is swapped temporarily, as in ProcBtnUp, and restored before
                ' the script is built.
                StrHdnQryVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drowToCopy("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drowToCopy("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drowToCopy("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drowToCopy("AccessRights").Trim, "String")
                Dim StrStatusMenuLink As String
                StrStatusMenuLink = FnChkDBNull(drowToCopy("link").Trim, "String")
                StrTopMnuType = FnChkDBNull(drowToCopy("MnuType").Trim, "String")
                If StrTopMnuType = "M" Then
                    StrTopMnuLink = StrStatusMenuLink
                Else
                    StrTopMnuLink = StrStatusMenuLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrHdnQryVal
                drowToCopy = Nothing
                StrLoadScript = "<SCRIPT language='javascript'>FnLinkUp('" + CStr(StrTopMnuLink) + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrLoadScript)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores a reference to ColnEntVar under the screen id plus "EntColl". Both branches leave
    ''' that key holding the current array.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrID + "EntColl") Is Nothing Then
                Session.Add(ScrID + "EntColl", ColnEntVar)
            Else
                Session(ScrID + "EntColl") = ColnEntVar
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar for this screen. When nothing is stored, it rebuilds the array from
    ''' Session and the hidden field but does not store it, so AsgnEntColintoStorage must run to
    ''' keep it.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrID + "EntColl") IsNot Nothing Then
                ' The stored object must be a Collection array; otherwise CType throws an
                ' InvalidCastException.
                ColnEntVar = CType(Session(ScrID + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If

        Catch Ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Stores dsFlds under the screen id plus "Dsflds", replacing any earlier value for the same
    ''' screen.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrID + "Dsflds") Is Nothing Then
                Session.Add(ScrID + "Dsflds", dsFlds)
            Else
                Session(ScrID + "Dsflds") = dsFlds
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When no DataSet is stored for this screen, dsFlds keeps whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrID + "Dsflds") IsNot Nothing Then
                dsFlds = Session(ScrID + "Dsflds")
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub


    Private Sub ProcRefreshSessions()
        Try

            ' The browser language takes precedence, and the branch default language is used only
            ' when no browser language is set in Session.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The status panel shows the server's current date, while tdBusDt shows the business
            ' date held in Session.
            sbDatePnl.InnerText = Date.Now.Date
            FnRecModifyStatus(False)
            ' StrScrType comes from the SCRTYP query-string parameter and is Nothing when that
            ' parameter is absent.
            StrScrType = Request.QueryString.Item("SCRTYP")
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies hidden-field positions 1 to 3 and Session values into the page's header and status
    ''' controls. The bank and branch names are joined with "-", and the user is shown as
    ''' "user[role]".
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch Ex As Exception
            Throw
        End Try
    End Sub

#End Region
#Region " Action Procedures"
    ''' <summary>
    ''' FnSaveValues returns an Object that is compared with the string "-1".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnSaveValues()

            If IntSuccess <> "-1" Then

                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The toolbar text and "#" are prepended to the change list. For example, ToolTxt
                ' "Draft" and a prior value "Save#" give "Draft#Save#".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Both clear flags are set, and HdnErrMsgTxt is set to "-1" before the "F" message
                ' page is shown.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On "-1", fields are reloaded but the clear flags are set False. Non-key fields are shown
    ''' through FnShowNonKeyFlds(False, True), buttons are enabled, and focus moves to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnGetHistoryValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcGetHistoryAction but passes True as the first argument to
    ''' FnShowNonKeyFlds and leaves focus where it is.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnGetDraftValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcGetHistoryAction, passing False twice to FnShowNonKeyFlds. It
    ''' also turns off key and sub-key controls before enabling the buttons.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnGetUnauthorised()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same save, reload and clear sequence as ProcDraftAction, but the "-1" branch shows
    ''' message code "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnSaveValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same sequence as ProcDraftAction, with message code "R" on the "-1" branch.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnSaveValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same sequence as ProcDraftAction, with message code "CN" on the "-1" branch.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnSaveValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the save-based actions, the "-1" branch here does not reload fields or touch the
    ''' toolbar change list. It only sets HdnErrMsgTxt and shows message code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnExecuteValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch Ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' On "-1", the report URL is read from the first row of TBLCONTROLDEF in dsFlds. That means
    ''' dsFlds must already be loaded with this table and at least one row.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnPrintValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drow As DataRow
                drow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(drow("URL")))
                drow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On "-1", fields are reloaded and the toolbar change list is updated, but the ViewState clear
    ''' flags are left as they were before message code "D" is shown.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim IntSuccess As Object
            IntSuccess = FnDeleteValues()
            If IntSuccess <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region


End Class
