Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Web
Imports DAL_CustInfo.DAL_CustInfo
Imports System.Web.UI
Imports OM_CustInfo.OM_CustInfo


Partial Public Class UL_MedBenefit_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the 24-slot entity array that the storage methods save to and read from Session. Each
    ''' slot is a Collection with two keyed entries: "INNERTEXT" holds the value and "NAME" holds
    ''' the variable's label. Values come from Session, from fields of the hidden page value, or
    ''' from constants.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim to 23 gives indexes 0 through 23, and each one is filled below. Adding an
            ' entry means raising this bound and adding a matching slot.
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
            ' Fields 1 and 2 of the pipe-separated hidden value are read as menu id and screen id.
            ' This matches the MId|ScrId|MenuPath|AccessRights order that ProcBtnUp writes into
            ' HdnPageQryStrVal.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ' The operation tag starts as the fixed value "Z", and the entries that follow with
            ' empty strings start blank.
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
            ' Field 4 of the hidden value, the access rights position, becomes evAccessRights.
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection
            ' The ASP.NET session id serves as the unique id, so every request within one session
            ' carries the same value here.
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


    ''' <summary>
    ''' Fetches the parent menu entry for the current menu and user from ObjOmMgr, builds its URL,
    ''' and registers a startup script that calls the client function FnLinkUp with that URL.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim DsMenuRet As DataSet
        Dim RowMenuRet As DataRow
        Dim StrLinkToEval As String
        Dim StrLink As String
        Dim StrMnuTyp As String
        Dim StrOldPageQryStrVal As String
        Dim StrJs As String
        Dim excp As Exception

        Try
            DsMenuRet = New DataSet
            ' The first argument joins screen id, user id and the current time of day. For
            ' example, screen "S01", user "U1" and time "10:15:30.5" give "S01U110:15:30.5", so
            ' the string differs on each call.
            DsMenuRet = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            ' Navigation happens only when the call returns at least one table. The first row of
            ' the first table is then taken as the target menu entry.
            If DsMenuRet.Tables.Count > 0 Then
                RowMenuRet = DsMenuRet.Tables(0).Rows(0)
                ' The current hidden value is saved, and the field is overwritten with the
                ' returned row's values in the same four pipe-separated positions. This lets
                ' FnRetPageHdnVal read the new menu's fields for the link.
                StrOldPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(RowMenuRet("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(RowMenuRet("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(RowMenuRet("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(RowMenuRet("AccessRights").Trim, "String")
                StrLink = FnChkDBNull(RowMenuRet("link").Trim, "String")
                StrMnuTyp = FnChkDBNull(RowMenuRet("MnuType").Trim, "String")

                ' Menu type "M" uses the bare link. Any other type gets ACR, MID, SCR and MPT
                ' query parameters taken from fields 4, 1, 2 and 3 of the temporary hidden value.
                If StrMnuTyp = "M" Then
                    StrLinkToEval = StrLink
                Else
                    ' For example, link "X.aspx" with MId "10", ScrId "20", MenuPath "A>B" and
                    ' AccessRights "RW" gives "X.aspx?ACR=RW&MID=10&SCR=20&MPT=A>B".
                    StrLinkToEval = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                ' The page's own value is restored so that later postbacks and the Session keys
                ' built from field 2 still refer to this screen, not the parent menu.
                HdnPageQryStrVal.Value = StrOldPageQryStrVal

                RowMenuRet = Nothing

                StrJs = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkToEval & "')</SCRIPT>"
                ' The script is registered under the key "UpMenu". ASP.NET ignores a second
                ' registration with the same key during one request.
                RegisterStartupScript("UpMenu", StrJs)

                Exit Sub
            End If
        Catch excp
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Does the same work as ProcBtnUp, but asks ObjOmMgr for the top menu entry through
    ''' FnGetTopMenuDetl and registers the script under "CloseMenu". Both methods hand the URL to
    ''' the same client function, FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim DsMenuRet As DataSet
        Dim RowMenuRet As DataRow
        Dim StrLinkToEval As String
        Dim StrLink As String
        Dim StrMnuTyp As String
        Dim StrJs As String
        Dim StrOldPageQryStrVal As String
        Dim excp As Exception

        Try
            DsMenuRet = New DataSet
            DsMenuRet = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If DsMenuRet.Tables.Count > 0 Then
                RowMenuRet = DsMenuRet.Tables(0).Rows(0)
                StrOldPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(RowMenuRet("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(RowMenuRet("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(RowMenuRet("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(RowMenuRet("AccessRights").Trim, "String")

                StrLink = FnChkDBNull(RowMenuRet("link").Trim, "String")
                StrMnuTyp = FnChkDBNull(RowMenuRet("MnuType").Trim, "String")

                If StrMnuTyp = "M" Then
                    StrLinkToEval = StrLink
                Else
                    StrLinkToEval = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                ' Restores the screen's own hidden value after the temporary swap used to build
                ' the link.
                HdnPageQryStrVal.Value = StrOldPageQryStrVal

                RowMenuRet = Nothing

                StrJs = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkToEval & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrJs)

                Exit Sub
            End If
        Catch excp
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Saves ColnEntVar in Session under the screen id plus "EntColl", so screen "S01" uses the key
    ''' "S01EntColl". Each screen in one session therefore keeps its own entity array.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrStorageVar As String
            StrStorageVar = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrStorageVar & "EntColl") Is Nothing Then
                Session.Add(StrStorageVar & "EntColl", ColnEntVar)
            Else
                Session(StrStorageVar & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Reads the entity array back under the same screen-keyed name that AsgnEntColintoStorage
    ''' uses. When nothing is stored yet, it rebuilds the array from Session values through
    ''' procInitEntVar.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrStorageVar As String
            StrStorageVar = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrStorageVar & "EntColl") IsNot Nothing Then
                ColnEntVar = CType(Session(StrStorageVar & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Saves the dsFlds DataSet in Session under the screen id plus "Dsflds", following the same
    ''' keying as the entity array.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrStorageVar As String
            StrStorageVar = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrStorageVar & "Dsflds") Is Nothing Then
                Session.Add(StrStorageVar & "Dsflds", dsFlds)
            Else
                Session(StrStorageVar & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Unlike GetEntColFrmStorage, this method has no fallback. When nothing is stored, dsFlds
    ''' keeps whatever value it already holds.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrStorageVar As String

            StrStorageVar = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrStorageVar & "Dsflds") Is Nothing) Then
                dsFlds = CType(Session(StrStorageVar & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Picks the display language from the browser language in Session when present, and from the
    ''' branch default language otherwise. It also fills the business date and today's date panels,
    ''' passes False to FnRecModifyStatus, and reads the screen type from the SCRTYP query
    ''' parameter.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")

            ' Now.Date is turned into text using the current culture's date format.
            sbDatePnl.InnerText = Now.Date

            FnRecModifyStatus(False)

            StrScrType = Request.QueryString("SCRTYP")
        Catch excp As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Copies menu id and screen id from the hidden value into their own hidden fields, and fills
    ''' the page header from the menu path and from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ' String concatenation with & turns a missing Session value into an empty string. With
            ' no bank name and branch "Main", the text is "-Main".
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")

            LBLCmpName.Text = Session("evCmpName")

            tdPrdDesc.InnerText = Session("evPrdDesc")

            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try

    End Sub



    ''' <summary>
    ''' Every Proc*Action method follows the same shape. It calls an Fn*Values function, treats any
    ''' result other than "-1" as failure, shows the ToolTxt message and returns. On success it runs
    ''' its follow-up steps and shows a message with its own code, here "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim StrVal As Object
            StrVal = FnSaveValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' Each successful action pushes the toolbar text onto the front of the history with
            ' "#". For example, ToolTxt "Save" and a history of "Edit" give "Save#Edit".
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ' Both clear flags are set to True after a save-type action. The Get actions below set
            ' them to False so the values just loaded stay on screen.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True

            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values and keeps them on screen. It passes False and True to FnShowNonKeyFlds,
    ''' enables the button controls, and moves focus to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim StrVal As Object
            StrVal = FnGetHistoryValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Differs from ProcGetHistoryAction only in passing True as the first argument to
    ''' FnShowNonKeyFlds and in not moving focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim StrVal As Object
            StrVal = FnGetDraftValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Like ProcGetHistoryAction, but passes False to both FnShowNonKeyFlds arguments and False to
    ''' the key and sub-key control calls before enabling the buttons.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim StrVal As Object
            StrVal = FnGetUnauthorised()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves through the same FnSaveValues as ProcDraftAction. Approval, reject and confirm differ
    ''' from draft only in the message code passed: "AP", "R" and "CN" instead of "F".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim StrVal As Object
            StrVal = FnSaveValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim StrVal As Object
            StrVal = FnSaveValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcConfirmAction()
        Try
            Dim StrVal As Object
            StrVal = FnSaveValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' After a successful execute, this method skips the reload, the toolbar history and the clear
    ''' flags, and only shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim StrVal As Object
            StrVal = FnExecuteValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success, takes the URL column from the first row of TBLCONTROLDEF in dsFlds and passes it
    ''' to ProcGenerateRpt. dsFlds must already be loaded, for example through GetDsfldsFrmSession.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim StrVal As Object
            Dim DrFunct As DataRow
            StrVal = FnPrintValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            DrFunct = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            ProcGenerateRpt(DrFunct("URL"))

            DrFunct = Nothing
            FnFocusToFirstCtl()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the save-type pattern with message code "D", but leaves the ClrKeyFlds and
    ''' ClrNonKeyFlds ViewState flags as they were.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim StrVal As Object
            StrVal = FnDeleteValues()
            If StrVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)
        Catch
            Throw
        End Try
    End Sub
End Class
