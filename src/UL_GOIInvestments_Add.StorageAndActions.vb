Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports TTDataAccess.DataMgr
Imports TTtext.TextMgr
Imports TTDateWeb.DateMgr
Imports System.Boolean
Imports OM_CustInfo.OM_MainPage
Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

#Region " Initialising Entity Variable "
    ''' <summary>
    ''' Builds the entity variable array from scratch, used by GetEntColFrmStorage when the session
    ''' holds no stored copy for this screen. Each slot is a Collection with two keyed entries: the
    ''' value under "INNERTEXT" and the variable name under "NAME". Values come from session keys,
    ''' from positional fields of HdnPageQryStrVal, or are fixed literals.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim with an upper bound of 23 gives 24 slots, indexes 0 to 23, and every one is
            ' filled below in order; adding another variable means raising this bound as well.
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
            ' HdnPageQryStrVal holds pipe-separated fields in the order ProcBtnUp writes them
            ' (MId, ScrId, MenuPath, AccessRights), so fields 1, 2 and 4 taken here are the menu
            ' id, screen id and access rights.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ' The operation tag starts as the fixed "Z", while the slots at indexes 7, 8, 18, 19
            ' and 21 to 23 start as empty strings rather than session values.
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
            ' The ASP.NET session identifier serves as the unique id value, so it stays the same
            ' across requests within one session.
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
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Up Button "
    ''' <summary>
    ''' Sends the browser to the menu one level up. The menu row is fetched through ObjOmMgr, a URL
    ''' is built from its fields, and a startup script that calls the client function FnLinkUp with
    ''' that URL is registered.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim dsMnu As New DataSet
            Dim drMnu As DataRow
            Dim strFPath, strPPath, strFMPath, strMnuType, strRegScrptUp As String
            ' The first argument joins screen id, user id and the current time of day, so it
            ' changes on every call; screen "S1", user "U1" at 10:15:30.5 gives
            ' "S1U110:15:30.5000000".
            dsMnu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateTime.Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' Only the table count is checked before the first row is read, so a returned table is
            ' expected to hold at least one row.
            If dsMnu.Tables.Count > 0 Then
                drMnu = dsMnu.Tables(0).Rows(0)
                ' The page's own hidden value is saved first because the target row's fields are
                ' written into HdnPageQryStrVal temporarily, purely so FnRetPageHdnVal can read
                ' them back by position.
                strFMPath = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull((drMnu("MId").Trim), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drMnu("ScrId").Trim), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drMnu("MenuPath").Trim), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drMnu("AccessRights").Trim), "String")
                strFPath = FnChkDBNull((drMnu("link").Trim), "String")
                strMnuType = FnChkDBNull((drMnu("MnuType").Trim), "String")
                ' Links of menu type "M" are used as they are; any other type gets the row's
                ' fields appended. Link "X.aspx" with MId "M2", ScrId "S2", MenuPath "A>B" and
                ' AccessRights "R" becomes "X.aspx?ACR=R&MID=M2&SCR=S2&MPT=A>B", with the values
                ' not URL-encoded.
                If strMnuType = "M" Then
                    strPPath = strFPath
                Else
                    strPPath = strFPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                ' The saved value is restored so that this page's screen id stays in field 2,
                ' which the session keys in the storage methods below depend on.
                HdnPageQryStrVal.Value = strFMPath
                drMnu = Nothing
                strRegScrptUp = "<SCRIPT language='javascript'>FnLinkUp('" & strPPath & "')</SCRIPT>"
                ' Under ASP.NET a second script registered with the same key on one request is
                ' ignored, so only one "UpMenu" navigation is emitted.
                RegisterStartupScript("UpMenu", strRegScrptUp)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Process Close Button "
    ''' <summary>
    ''' Works like ProcBtnUp but fetches the top menu row through FnGetTopMenuDetl and registers
    ''' under the key "CloseMenu"; it also ends in the client function FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsMnu As New DataSet
            Dim drMnu As DataRow
            Dim strFPath, strPPath, strFMPath, strMnuType, strRegScrptClose As String
            dsMnu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateTime.Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMnu.Tables.Count > 0 Then
                drMnu = dsMnu.Tables(0).Rows(0)
                strFMPath = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull((drMnu("MId").Trim), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drMnu("ScrId").Trim), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drMnu("MenuPath").Trim), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull((drMnu("AccessRights").Trim), "String")
                strFPath = FnChkDBNull((drMnu("link").Trim), "String")
                strMnuType = FnChkDBNull((drMnu("MnuType").Trim), "String")
                If strMnuType = "M" Then
                    strPPath = strFPath
                Else
                    strPPath = strFPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strFMPath
                drMnu = Nothing
                strRegScrptClose = "<SCRIPT language='javascript'>FnLinkUp('" & strPPath & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strRegScrptClose)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Binding Entity Collection From Session "
    ''' <summary>
    ''' Keeps the entity array in session under the screen id plus "EntColl", giving each screen its
    ''' own slot. A new key is added, and an existing one is overwritten with the current
    ''' ColnEntVar.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add((strScrId + "EntColl"), ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Getting Entity Collection From Session "
    ''' <summary>
    ''' Reverses AsgnEntColintoStorage. When nothing is stored for this screen, the array is rebuilt
    ''' by procInitEntVar instead. An object of another type under that key makes the CType cast
    ''' throw.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId + "EntColl") Is Nothing) Then
                ColnEntVar = CType(Session(strScrId + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Binding Ds Flds Session "
    ''' <summary>
    ''' Keeps the field-definition DataSet in session under the screen id plus "Dsflds", so it
    ''' survives across postbacks of this screen.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "Dsflds") Is Nothing Then
                Session.Add((StrScrId + "Dsflds"), dsFlds)
            Else
                Session(StrScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region " Getting Ds Flds Session "
    ''' <summary>
    ''' Unlike GetEntColFrmStorage there is no fallback here: when the key is absent, dsFlds keeps
    ''' whatever value it already had, and callers such as ProcPrintAction need it to be loaded.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrScrId + "Dsflds") Is Nothing) Then
                dsFlds = CType(Session(StrScrId + "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Refreshing Session Variables from Session "
    ''' <summary>
    ''' Reloads per-request display state. The language prefers the browser language from session
    ''' and falls back to the branch default. The business date comes from session, while the date
    ''' panel shows the server's current date, so the two can differ.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = DateTime.Now.Date
            FnRecModifyStatus(False)
            ' StrScrType is Nothing when the request carries no SCRTYP query-string parameter.
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Entity Varaibles Values "
    ''' <summary>
    ''' Copies the menu id and screen id from the hidden query-string value into their own hidden
    ''' fields and fills the header labels. Bank and branch names are joined with a hyphen, so "X"
    ''' and "Y" display as "X-Y".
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
#End Region

#Region " Process Save Button "
    ''' <summary>
    ''' Saves through FnSaveValues; "-1" means success and any other result is shown as a message
    ''' built from ToolTxt. strStatus is an Object, so the comparison with "-1" is resolved at run
    ''' time.
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim strStatus As Object
        Try
            strStatus = FnSaveValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The current toolbar text is prepended to the running history with a "#"
                ' separator; ToolTxt "F" over an existing "AP" gives "F#AP".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Both clear flags are set after a successful save so that key and non-key fields
                ' can be cleared, unlike the Get actions below, which set them to False and keep
                ' the values on screen.
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Get Record History Button "
    ''' <summary>
    ''' Loads a record's history through FnGetHistoryValues. On success the fields are refilled from
    ''' the dataset, non-key fields are shown with the arguments (False, True), buttons are enabled
    ''' and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim strStatus As Object
        Try
            strStatus = FnGetHistoryValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Get Record Draft Button "
    ''' <summary>
    ''' Same flow as ProcGetHistoryAction but loads the draft record, calls FnShowNonKeyFlds with
    ''' (True, True) and sets no focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim strStatus As Object
        Try
            strStatus = FnGetDraftValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Get Record Unauthorised Button "
    ''' <summary>
    ''' Loads an unauthorised record and also disables the key and sub-key controls, so the fetched
    ''' record's keys cannot be edited before it is acted on.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim strStatus As Object
        Try
            strStatus = FnGetUnauthorised()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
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
#End Region

#Region " Process Approve Button "
    ''' <summary>
    ''' Approve, Reject and Confirm all call FnSaveValues and follow the same success path; they
    ''' differ only in the message code passed to FnShowMsgPage: "AP", "R" and "CN".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim strStatus As Object
        Try
            strStatus = FnSaveValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Reject Button "
    ''' <summary>
    ''' Same flow as ProcApprovalAction, ending with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim strStatus As Object
        Try
            strStatus = FnSaveValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Confirm Button "
    ''' <summary>
    ''' Same flow as ProcApprovalAction, ending with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim strStatus As Object
        Try
            strStatus = FnSaveValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Execute Button "
    ''' <summary>
    ''' On success only the error marker and the "E" message are set; fields are not reloaded and
    ''' neither the toolbar history nor the clear flags change.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim strStatus As Object
        Try
            strStatus = FnExecuteValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Print Button "
    ''' <summary>
    ''' After FnPrintValues succeeds, the report URL is read from the "URL" column of the first row
    ''' of the TBLCONTROLDEF table in dsFlds, so that DataSet must already be loaded, for example by
    ''' GetDsfldsFrmSession.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim strStatus As Object
        Dim drFlds As DataRow
        Try
            strStatus = FnPrintValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                drFlds = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drFlds("URL"))
                drFlds = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Delete Button "
    ''' <summary>
    ''' Reloads fields and updates the toolbar history like the save actions, but leaves the
    ''' ViewState clear flags untouched before showing message code "D".
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim strStatus As Object
        Try
            strStatus = FnDeleteValues()
            If strStatus <> "-1" Then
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
End Class
