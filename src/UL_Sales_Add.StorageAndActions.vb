Imports OM_CustInfo
Imports DAL_CustInfo
Partial Public Class UL_Sales_Add : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills ColnEntVar with 24 two-entry collections, slots 0 to 23, each keyed "INNERTEXT" for
    ''' the value and "NAME" for the variable name. Values come from session items, from positions
    ''' 1, 2 and 4 of HdnPageQryStrVal, from Session.SessionID, or from literals.
    ''' GetEntColFrmStorage calls this only when no stored copy exists for the current screen.
    ''' </summary>
    Private Sub procInitEntVar()
        Try

            ' ReDim without Preserve drops any earlier contents; a bound of 23 gives 24 slots, so
            ' adding a variable means raising this bound as well.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ' The keys let callers read an entry by "INNERTEXT" or "NAME" rather than by position;
            ' adding the same key twice to one Collection throws. A missing session item is stored
            ' as Nothing.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)
            ColnEntVar(4) = New Collection
            ' Position 1 of the pipe-joined hidden value holds the menu id, as ProcBtnUp's rebuild
            ' order MId|ScrId|MenuPath|AccessRights shows; position 2 is the screen id and
            ' position 4 the access rights.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)
            ColnEntVar(6) = New Collection
            ' Slot 6 is the only literal that is not empty; slots 7, 8, 18, 19, 21, 22 and 23
            ' start as empty strings.
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)
            ColnEntVar(17) = New Collection
            ' This is the ASP.NET session identifier, not a session item, so it is never Nothing.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)

        Catch
            ' Throw with no argument rethrows the same exception with its original stack trace;
            ' every method in this file uses this pattern, so errors reach the caller unchanged.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Asks FnGetUpMenuDetl for the menu above the current one, builds that menu's link from the
    ''' first returned row, and emits a startup script that hands the link to the client-side
    ''' FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnUp()

        Try
            Dim dsUp As New DataSet, StrAcr, tempString, strmLink, StrMType, StrScript As String
            ' The first argument joins screen id, user id and the time of day, for example "S01" +
            ' "U1" + "10:15:30.1234567", so it differs on each call; the other arguments are menu
            ' id, user id and job role.
            dsUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' Only the table count is tested; if the first table has no rows, Rows(0) throws and
            ' the Catch rethrows it.
            If dsUp.Tables.Count > 0 Then
                With dsUp.Tables(0).Rows(0)
                    ' The hidden value is saved because it is briefly overwritten with the target
                    ' menu's fields so FnRetPageHdnVal can read them by position; the restore
                    ' below puts the page's own values back.
                    tempString = HdnPageQryStrVal.Value
                    ' Fields are joined in the order menu id, screen id, menu path, access rights,
                    ' matching positions 1 to 4 read below.
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrAcr = FnChkDBNull(.Item("link").Trim, "String")
                    StrMType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' For menu type "M" the link is used as stored. Otherwise a query string is
                    ' appended: with MId "10", ScrId "20", MenuPath "A>B", AccessRights "RW" and
                    ' link "x.aspx" the result is "x.aspx?ACR=RW&MID=10&SCR=20&MPT=A>B".
                    If (StrMType = "M") Then
                        strmLink = StrAcr
                    Else
                        strmLink = StrAcr + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = tempString
                End With
                ' The link is placed inside single quotes in the JavaScript call.
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" + strmLink + "')</SCRIPT>"
                ' Page.RegisterStartupScript ignores a second registration under the same key in
                ' one request, so "UpMenu" is emitted at most once.
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but fetches the top menu through FnGetTopMenuDetl and
    ''' registers under "CloseMenu"; both end in FnLinkUp, so a change to link building here should
    ''' be made in ProcBtnUp too.
    ''' </summary>
    Private Sub ProcBtnClose()

        Try
            Dim dsUp As New DataSet, StrAcr, tempString, strmLink, StrMType, StrScript As String
            dsUp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUp.Tables.Count > 0 Then
                With dsUp.Tables(0).Rows(0)
                    tempString = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrAcr = FnChkDBNull(.Item("link").Trim, "String")
                    StrMType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If (StrMType = "M") Then
                        strmLink = StrAcr
                    Else
                        strmLink = StrAcr + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = tempString
                End With
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" + strmLink + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Stores ColnEntVar in session under the screen id plus "EntColl", for example "SCR5EntColl",
    ''' so each screen keeps its own slot; GetEntColFrmStorage reads the same key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both branches leave the same value under the key; Add is used only when the key is
            ' absent.
            If Session(StrScrId & "EntColl") Is Nothing Then
                Session.Add((StrScrId & "EntColl"), ColnEntVar)
            Else
                Session(StrScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads ColnEntVar from this screen's session slot, or rebuilds it with procInitEntVar when
    ''' the slot is empty, so ColnEntVar is set whenever this returns normally.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strscrid As String
            strscrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strscrid & "EntColl") Is Nothing Then
                ColnEntVar = Session(strscrid & "EntColl")
            Else
                Call procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves dsFlds under the screen id plus "Dsflds", using the same add-or-replace steps as
    ''' AsgnEntColintoStorage.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId & "Dsflds") Is Nothing Then
                Session.Add((StrScrId & "Dsflds"), dsFlds)
            Else
                Session(StrScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores dsFlds from this screen's slot; unlike GetEntColFrmStorage there is no fallback, so
    ''' dsFlds keeps its current value when nothing is stored.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "Dsflds") Is Nothing Then
                dsFlds = Session(StrScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes per-request values: the language, the business date and today's date labels, the
    ''' record-modified status, and the screen type.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            'Updating Language.

            If Not IsNothing(Session("evUsrBrwLang")) Then
                ' The browser language wins whenever the session item exists, even if it is an
                ' empty string; the branch default language is used only when it is Nothing.
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            'Updating Page Labels.
            tdBusDt.InnerText = Session("evBusnsDt")
            ' Now.Date is the server's date at midnight, converted to text for the status panel.
            sbDatePnl.InnerText = Now.Date
            'Updating the Page Initialisation Status.
            FnRecModifyStatus(False)
            ' StrScrType is Nothing when the SCRTYP query parameter is absent.
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies menu id, screen id and menu path from positions 1 to 3 of the hidden value into their
    ''' own fields and labels, and fills header labels from session; the user panel shows, for
    ''' example, "U1[CLERK]".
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
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' FnSaveValues returning "-1" leads to the success branch; any other value shows the trimmed
    ''' ToolTxt through FnShowMsgPage with False. On success the form reloads from the dataset, both
    ''' ViewState clear flags are set, and message code "F" is shown.
    ''' </summary>
    Private Sub ProcDraftAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnSaveValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' ToolTxt is prefixed to the toolbar history: ToolTxt "SAVE" with an existing
                ' value "EDIT" gives "SAVE#EDIT".
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the fields are loaded from history but not cleared, non-key fields are shown with
    ''' arguments False and True, buttons are enabled, and focus moves to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim StrReturn As Object
            StrReturn = FnGetHistoryValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Matches ProcGetHistoryAction except that non-key fields are shown with True and True and
    ''' focus is not moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim StrReturn As Object
            StrReturn = FnGetDraftValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' After loading an unauthorised record, key and sub-key controls are disabled while buttons
    ''' stay enabled, so only the button actions stay available for that record.
    ''' </summary>
    Private Sub ProcGetUnauthorised()

        Try
            Dim StrReturn As Object
            StrReturn = FnGetUnauthorised()
            If StrReturn <> "-1" Then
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
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as ProcDraftAction; only the message code "AP" differs.
    ''' </summary>
    Private Sub ProcApprovalAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnSaveValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as ProcDraftAction with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnSaveValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as ProcDraftAction with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnSaveValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success this shows message code "E" without reloading from the dataset, changing the
    ''' toolbar history or setting the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnExecuteValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the report URL comes from the first row of the TBLCONTROLDEF table in dsFlds, so
    ''' dsFlds must already hold that table, for example through GetDsfldsFrmSession; no message is
    ''' shown.
    ''' </summary>
    Private Sub ProcPrintAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnPrintValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(.Item("URL"))
                End With
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the form reloads and code "D" is shown, but the ViewState clear flags are left as
    ''' they were.
    ''' </summary>
    Private Sub ProcDeleteAction()

        Try
            Dim StrReturn As Object
            StrReturn = FnDeleteValues()
            If StrReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

End Class
