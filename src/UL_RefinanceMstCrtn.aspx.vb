Imports DAL_CustInfo
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page

#Region "Variable Initialization"

#End Region
#Region "Procedures"

#Region "Page Specifics"
    ''' <summary>
    ''' Builds the per-screen environment collection ColnEntVar, which other procedures store in and
    ''' restore from Session. Each of its 24 slots holds one value under the key "INNERTEXT" and its
    ''' variable name under the key "NAME". Values come from Session, from fields of the hidden page
    ''' string, or are blank defaults.
    ''' </summary>
    Private Sub procInitEntVar()
        Try

            ' ReDim with an upper bound of 23 gives slots 0 to 23, which matches the 24 entries
            ' filled below; adding an entry means raising this bound too.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT") 'User Id
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT") 'User Job Role
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT") 'Login Date
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT") 'Login Time
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ' FnRetPageHdnVal reads one pipe-separated field of HdnPageQryStrVal by position.
            ' ProcBtnUp builds that string as MId|ScrId|MenuPath|AccessRights, so field 1 is the
            ' menu id, 2 the screen, 3 the menu path and 4 the access rights.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT") 'Menu Id
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT") 'Screen Id
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z", and the record status and task name start empty, so
            ' a fresh collection carries no pending operation.
            ColnEntVar(6).Add("Z", "INNERTEXT") 'Operation Tag(Add/Modify/Delete)
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT") 'Record Status
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT") 'NewBtnTskName
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT") 'Branch Code
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT") 'Branch Name
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT") 'Business Date
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT") 'Currency ID
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT") 'Branch Default Language Id
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT") 'Access Rights Id
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ' The ASP.NET session id is stored under evGenUniqueID instead of a Session entry, so
            ' it stays the same for every request in one browser session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT") 'Company Name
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

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see where the failure began; every Catch in this class does the same.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Finds the parent menu entry for the current screen and tells the browser to navigate to it
    ''' through the client function FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsMenuDetl As DataSet
        Dim strMenuLink As String
        Dim strMenuURL As String
        Dim strMenuType As String
        Dim strScript As String
        Dim strQryStrVal As String
        Try
            dsMenuDetl = New DataSet

            ' The first argument joins screen id, user id and the current time of day, so it
            ' differs on each call; the menu id, user id and job role select the entry.
            dsMenuDetl = ObjOmMgr.FnGetUpMenuDetl(
                                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) +
                                        Session("evUsrId") + Now.TimeOfDay.ToString,
                                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"),
                                        Session("evJobRole")
                                        )
            ' Without a returned table nothing is registered and the page stays where it is.
            If dsMenuDetl.Tables.Count > 0 Then
                Dim drParent As DataRow = dsMenuDetl.Tables(0).Rows(0)
                ' The page's own hidden string is saved here and written back after the URL is
                ' built. It is overwritten in between only so that FnRetPageHdnVal can read the
                ' parent's fields the same way it reads this page's fields.
                strQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull((drParent("MId").Trim()), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drParent("ScrId").Trim()), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drParent("MenuPath").Trim()), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drParent("AccessRights").Trim()), "String")

                strMenuLink = FnChkDBNull((drParent("link").Trim()), "String")
                strMenuType = FnChkDBNull((drParent("MnuType").Trim()), "String")
                ' Entries of type "M" are used as a bare link. Any other type gets the parent's
                ' fields as a query string. For example, link "A.aspx" with fields "10|S2|Home|RW"
                ' gives "A.aspx?ACR=RW&MID=10&SCR=S2&MPT=Home".
                If strMenuType = "M" Then
                    strMenuURL = strMenuLink
                Else
                    strMenuURL = strMenuLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                ' Restoring the value keeps later calls on this request reading the current
                ' screen's menu, screen and rights, not the parent's.
                HdnPageQryStrVal.Value = strQryStrVal
                drParent = Nothing

                ' The URL is placed inside a quoted script argument, so a link containing a single
                ' quote would end the string early.
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strMenuURL + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Works like ProcBtnUp but asks FnGetTopMenuDetl for the target entry. It registers under its
    ''' own script key, so it can run on the same request as an Up action without one script
    ''' replacing the other.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsMenuDetl As DataSet
        Dim strMenuLink As String
        Dim strMenuURL As String
        Dim strMenuType As String
        Dim strScript As String
        Dim strQryStrVal As String
        Try
            dsMenuDetl = New DataSet

            dsMenuDetl = ObjOmMgr.FnGetTopMenuDetl(
                                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) +
                                        Session("evUsrId") + Now.TimeOfDay.ToString,
                                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"),
                                        Session("evJobRole")
                                        )
            If dsMenuDetl.Tables.Count > 0 Then
                Dim drParent As DataRow = dsMenuDetl.Tables(0).Rows(0)
                strQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull((drParent("MId").Trim()), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drParent("ScrId").Trim()), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drParent("MenuPath").Trim()), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drParent("AccessRights").Trim()), "String")

                strMenuLink = FnChkDBNull((drParent("link").Trim()), "String")
                strMenuType = FnChkDBNull((drParent("MnuType").Trim()), "String")
                If strMenuType = "M" Then
                    strMenuURL = strMenuLink
                Else
                    strMenuURL = strMenuLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strQryStrVal
                drParent = Nothing

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strMenuURL + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Stores ColnEntVar in Session under the screen id followed by "EntColl", so screen "S2" uses
    ''' the key "S2EntColl". Each screen keeps its own collection for the session.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)


            If Session(strScrID & "EntColl") Is Nothing Then
                Session.Add(strScrID & "EntColl", ColnEntVar)
            Else
                Session(strScrID & "EntColl") = ColnEntVar
            End If


        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar for the current screen. If nothing was stored yet, it rebuilds the
    ''' collection from scratch through procInitEntVar, so ColnEntVar is always filled after this
    ''' call.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strScrID & "EntColl") Is Nothing Then
                ColnEntVar = Session(strScrID & "EntColl")
            Else
                procInitEntVar()
            End If

        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Stores the screen's field dataset dsFlds in Session under the screen id followed by
    ''' "Dsflds", following the same per-screen key scheme as the environment collection.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScrID & "Dsflds") Is Nothing Then
                Session.Add(strScrID & "Dsflds", dsFlds)
            Else
                Session(strScrID & "Dsflds") = dsFlds
            End If


        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetEntColFrmStorage, this has no fallback: when no dataset is stored for the screen,
    ''' dsFlds keeps whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try

            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strScrID & "Dsflds") Is Nothing Then
                dsFlds = Session(strScrID & "Dsflds")
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes values that depend on the session on each call: the display language, the business
    ''' date and today's date panel. It also resets the record-modified status.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' The user's browser language takes priority. The branch default language is used only
            ' when no browser language is stored in the session.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Copies the menu id and screen id from the hidden page string into their own hidden fields,
    ''' and fills the header labels from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ' Bank name and branch name are joined with a hyphen for display.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Menu Actions"

    ''' <summary>
    ''' Saves the entered values. The message code passed to FnShowMsgPage here is the only
    ''' difference from the approve, reject and confirm actions, which make the same FnSaveValues
    ''' call.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim retVal
            retVal = FnSaveValues()
            ' In every action below, a result of "-1" leads to the success path. Any other result
            ' shows the message held in ToolTxt, with False passed as the second argument.
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' ToolTxt is put in front of the existing toolbar-change value with a "#"
                ' separator, so earlier entries are kept after it.
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Both clear flags are set to True after a save, while the Get actions set them to
                ' False; the flags are kept in ViewState for later requests.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' HdnErrMsgTxt is set to "-1" before the success message is shown, matching the
                ' success result.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)

            End If

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Loads history values for a record and shows them on the page, keeping the key and non-key
    ''' fields in place.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim retVal
            retVal = FnGetHistoryValues()

            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Fetch actions set both clear flags to False, so the loaded values are not marked
                ' for clearing.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' The fetch actions differ in the arguments passed to FnShowNonKeyFlds: (False,
                ' True) here, (True, True) for drafts and (False, False) for unauthorised records.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If


        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved draft and shows its non-key fields with button controls enabled. Unlike the
    ''' history and unauthorised fetches, it does not set focus on txtGetIt.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim retVal
            retVal = FnGetDraftValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' Loads an unauthorised record and also turns off the key and sub-key controls, so the loaded
    ''' key cannot be edited while the record is reviewed.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim retVal
            retVal = FnGetUnauthorised()
            If retVal <> "-1" Then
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
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same save flow as ProcDraftAction, but passes message code "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim retVal
            retVal = FnSaveValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' Same save flow as ProcDraftAction, but passes message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim retVal
            retVal = FnSaveValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' Same save flow as ProcDraftAction, but passes message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim retVal
            retVal = FnSaveValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' Unlike the save actions, a successful execute does not reload from the dataset or change the
    ''' toolbar; it only shows message code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim retVal
            retVal = FnExecuteValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success, opens a report whose address is read from the screen's control definition data.
    ''' </summary>
    Private Sub ProcPrintAction()

        Try
            Dim retVal
            retVal = FnPrintValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The report URL comes from the URL column of the first row of the TBLCONTROLDEF
                ' table in dsFlds, so dsFlds must already be loaded, for example through
                ' GetDsfldsFrmSession.
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record and reloads from the dataset. Unlike the save actions, it leaves the
    ''' ViewState clear flags unchanged.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim retVal
            retVal = FnDeleteValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch
            Throw
        End Try
    End Sub


#End Region
#End Region
End Class
