Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports [Object] = System.Object


Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the array of name/value pairs that describe the user, branch and screen context for
    ''' this page. The array runs from index 0 to 23, and each slot holds a Collection with the
    ''' value under key "INNERTEXT" and the variable name under key "NAME". Most values are read
    ''' from Session. Menu id, screen id and access rights are fields 1, 2 and 4 of the
    ''' pipe-delimited HdnPageQryStrVal. Slots with an empty string are left for later steps to
    ''' fill.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim to 23 gives 24 slots, 0 through 23, which matches the last index assigned
            ' below.
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")


            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z" rather than empty, so it holds a non-blank value
            ' until it is replaced.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection
            ' Uses the ASP.NET session id as the per-user unique value, not a Session item.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")


            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")


        Catch ex As Exception
            ' Rethrows unchanged so the caller sees the original exception and stack trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sends the browser to the parent menu entry of the current screen. It fetches that entry's
    ''' row, builds its link and registers a startup script that calls the client function FnLinkUp
    ''' with that link.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim DtSetMenuList As DataSet
        Dim StrLink, StrHrefLink, StrQryStr, StrMnuType, StrJscript, strOldQry As String
        Try
            DtSetMenuList = New DataSet
            ' The first argument joins screen id, user id and the current time of day into one
            ' string. The other arguments are menu id, user id and job role.
            DtSetMenuList = ObjOmMgr.FnGetUpMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + _
                                                    Session("evUsrId") + Now.TimeOfDay.ToString()), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' Only a returned table triggers navigation; with no tables, no script is registered
            ' and the page stays put.
            If (DtSetMenuList.Tables.Count > 0) Then
                With DtSetMenuList.Tables(0).Rows(0)
                    ' HdnPageQryStrVal is briefly overwritten with the target row's fields, in the
                    ' same MId|ScrId|MenuPath|AccessRights layout, so FnRetPageHdnVal can pull
                    ' them out by position. The saved copy restores it before the block ends, so
                    ' the rest of the request still sees the current screen's values.
                    strOldQry = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrLink = FnChkDBNull(.Item("link").Trim, "String")
                    StrMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' A menu-type row ("M") uses its link as stored. Any other type gets the four
                    ' fields appended as a query string. For example, MId "M1", ScrId "S2",
                    ' MenuPath "A>B" and AccessRights "RW" give link +
                    ' "?ACR=RW&MID=M1&SCR=S2&MPT=A>B".
                    If (StrMnuType = "M") Then
                        StrHrefLink = StrLink
                    Else
                        StrQryStr = StrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                        StrHrefLink = StrQryStr
                    End If
                    HdnPageQryStrVal.Value = strOldQry
                End With
                StrJscript = "<SCRIPT language='javascript'>" + "FnLinkUp('" + StrHrefLink + "')</SCRIPT>"
                ' The script is registered under the key "UpMenu", and a later call with the same
                ' key in the same request is not added a second time.
                RegisterStartupScript("UpMenu", StrJscript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Works like ProcBtnUp, but asks the manager for the top-level menu entry instead of the
    ''' parent. It registers under "CloseMenu" while still calling FnLinkUp on the client.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim DtSetMenuList As DataSet
        Dim StrLink, StrHrefLink, StrQryStr, StrMnuType, StrJscript, strOldQry As String
        Try
            DtSetMenuList = New DataSet
            DtSetMenuList = ObjOmMgr.FnGetTopMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + _
                                                    Session("evUsrId") + Now.TimeOfDay.ToString()), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If (DtSetMenuList.Tables.Count > 0) Then
                With DtSetMenuList.Tables(0).Rows(0)
                    ' The same save, overwrite and restore of HdnPageQryStrVal as in ProcBtnUp, so
                    ' the field positions line up for FnRetPageHdnVal.
                    strOldQry = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrLink = FnChkDBNull(.Item("link").Trim, "String")
                    StrMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If (StrMnuType = "M") Then
                        StrHrefLink = StrLink
                    Else
                        StrQryStr = StrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                        StrHrefLink = StrQryStr
                    End If
                    HdnPageQryStrVal.Value = strOldQry
                End With
                StrJscript = "<SCRIPT language='javascript'>" + "FnLinkUp('" + StrHrefLink + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrJscript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves ColnEntVar in Session under the screen id followed by "EntColl". Because the key
    ''' includes the screen id, each screen in one session keeps its own entry. GetEntColFrmStorage
    ''' reads the same key back.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Either branch leaves the key holding ColnEntVar. Add is used only when the key is
            ' not yet present.
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add((strScrId & "EntColl"), ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar from the screen's Session entry. When no entry exists yet, as on the
    ''' first visit, it rebuilds the array from scratch with procInitEntVar.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "EntColl") Is Nothing Then
                ' The cast requires the stored item to be a Collection array, which is the type
                ' AsgnEntColintoStorage writes.
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores the page's dsFlds DataSet in Session under the screen id followed by "Dsflds", the
    ''' key that GetDsfldsFrmSession reads.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add((strScrId & "Dsflds"), dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reloads dsFlds from Session when an entry exists. Unlike GetEntColFrmStorage, it has no
    ''' fallback, so with no entry dsFlds keeps whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String


        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes per-request values: the working language, the date labels, the record-modified
    ''' status and the screen type.
    ''' </summary>
    Private Sub ProcRefreshSessions()

        Try
            ' The user's browser language wins when it is set. Otherwise the branch's default
            ' language id is used.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            ' The status panel shows the server's current date, while tdBusDt shows the business
            ' date from Session, and the two can differ.
            sbDatePnl.InnerText = Now().Date
            FnRecModifyStatus(False)
            ' The screen type comes from the SCRTYP query-string parameter and is Nothing when
            ' that parameter is absent.
            StrScrType = Request.QueryString.Item("SCRTYP")

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies the menu id and screen id from HdnPageQryStrVal into their own hidden fields. It also
    ''' fills the header and status-bar labels from the menu path and Session values.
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

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The action handlers below share one shape. A worker function returns "-1" on success. Any
    ''' other result shows the message page with ToolTxt's text and False; success takes the success
    ''' path with its own message code.
    ''' </summary>
    Private Sub ProcDraftAction()

        Try
            ' A value other than "-1" is treated as failure, and ToolTxt.Value is passed to the
            ' message page as the message.
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                ' Puts the current ToolTxt value in front of the toolbar-change history, separated
                ' by "#". For example, ToolTxt "X" and an existing value "Y#Z" give "X#Y#Z".
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ' After a draft save, both clear flags are True, so key and non-key fields are
                ' marked for clearing.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' HdnErrMsgTxt is set to "-1" before the message page is shown with code "F" and
                ' True.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history values and, on success, keeps the loaded fields instead of clearing them.
    ''' Non-key fields are shown with the flags (False, True), buttons are enabled and focus moves
    ''' to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            If FnGetHistoryValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ' False flags keep the retrieved values on screen, unlike the save-type actions,
                ' which clear them.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)


                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ProcGetHistoryAction, except non-key fields are shown with (True, True) and
    ''' focus is not moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            If FnGetDraftValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads unauthorised values, shows non-key fields with (False, False) and disables the key and
    ''' sub-key controls. Only the buttons stay enabled, and focus moves to txtGetIt.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            If FnGetUnauthorised() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same success path as ProcDraftAction through FnSaveValues, but the message page gets the
    ''' code "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ProcApprovalAction, with the code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ProcApprovalAction, with the code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success it only sets HdnErrMsgTxt and shows code "E". It does not reload from dsFlds,
    ''' update the toolbar history or set the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            If FnExecuteValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success it generates a report from the URL in the first row of dsFlds' TBLCONTROLDEF
    ''' table, then moves focus to the first control. It shows no message page on success.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            If FnPrintValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                Dim RowCntrl As DataRow
                ' Expects dsFlds to be loaded already, for example through GetDsfldsFrmSession,
                ' with at least one TBLCONTROLDEF row.
                RowCntrl = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(RowCntrl.Item("URL"))
                RowCntrl = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Success reloads from dsFlds, updates the toolbar history and shows code "D". Unlike the save
    ''' actions, it leaves the ViewState clear flags unchanged.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            If FnDeleteValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
