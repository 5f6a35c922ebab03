Imports System.Data
Imports PRD_CustInfo.SearchWS
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports TTEXTUtil
Imports System.Web.Script.Serialization
Partial Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

#Region "Global Variables"

#End Region

#Region "Control Variable Declaration"

#End Region

#Region "User Defined Procedures"

    ''' <summary>
    ''' Builds the screen's environment-variable array from session values and the pipe-separated
    ''' hidden field, and saves and restores that array and the field-definition dataset in session
    ''' under keys built from the screen id. It also fills the header labels, builds navigation
    ''' links for the Up and Close buttons, and runs the toolbar actions. Each action calls one
    ''' worker function once, treats "-1" as success and otherwise shows ToolTxt through
    ''' FnShowMsgPage. The actions share HdnPageQryStrVal, ColnEntVar, dsFlds, HdnDynTlBrChange,
    ''' HdnErrMsgTxt and the ViewState clear flags. HdnPageQryStrVal must hold its
    ''' "menu|screen|path|rights" value before any storage method runs, because every session key is
    ''' taken from its second position.
    ''' </summary>
    Private Sub procInitEntVar()
        Try

            ' ReDim without Preserve throws away any earlier contents and makes 24 slots, 0 to 23.
            ' Every slot gets a Collection with exactly two items: the value under key "INNERTEXT"
            ' and the variable name under key "NAME". Adding a variable means raising this upper
            ' bound too.
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection()
            ' Session values are read once, at the time of the call, so later session changes do
            ' not show here until the array is rebuilt.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection()
            ' Slots 4, 5 and 14 come from positions 1, 2 and 4 of the hidden field, not from
            ' session, so they follow the screen currently loaded in the page.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection()
            ' The operation tag starts as the literal "Z".
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection()
            ' Slots 7, 8, 18, 19, 21, 22 and 23 start as empty strings in this method.
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            ColnEntVar(17) = New Collection()
            ' The ASP.NET session id is used as the unique id, so every screen opened in the same
            ' browser session gets the same value.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)

            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)

            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)

        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, so this Try/Catch adds no
            ' handling of its own.
            Throw
        End Try
    End Sub

    'Up Button grid Up Button Click
    Private Sub ProcBtnUp()
        Dim ds As DataSet
        Dim strLinkUp As String
        Dim strlinkUp1 As String
        Dim strMnutyp As String
        Dim strScript As String
        Dim strCurrentQueryString As String
        Try
            ds = New DataSet
            ' The first argument joins the screen id, the user id and the current time of day, so
            ' it changes on every call, for example "SCR01" + "U1" + "10:15:30.1234567".
            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If ds.Tables.Count > 0 Then
                ' Only the first row of the first returned table is read.
                With ds.Tables(0).Rows(0)
                    ' The hidden field is overwritten for a short time so that FnRetPageHdnVal can
                    ' read the target menu's values in the same positions. The saved copy puts
                    ' this page's own values back once the link is built.
                    strCurrentQueryString = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim(), "String")

                    strLinkUp1 = FnChkDBNull(.Item("link").Trim(), "String")
                    strMnutyp = FnChkDBNull(.Item("MnuType").Trim(), "String")

                    ' A menu-type row ("M") uses its link as stored. Any other type gets ACR, MID,
                    ' SCR and MPT appended from positions 4, 1, 2 and 3, which match AccessRights,
                    ' MId, ScrId and MenuPath as written just above.
                    If strMnutyp = "M" Then
                        strLinkUp = strLinkUp1
                    Else
                        strLinkUp = strLinkUp1 + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    ' Restoring the field here means the rest of the page keeps reading the
                    ' current screen's menu, screen and rights.
                    HdnPageQryStrVal.Value = strCurrentQueryString
                End With
                ' The link is placed inside a FnLinkUp call that is registered as a startup script
                ' under the key "UpMenu". The browser therefore performs the navigation after the
                ' page loads.
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUp & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Close Button grid Close Button Click
    Private Sub ProcBtnClose()
        Dim ds As DataSet
        Dim strLinkUp As String
        Dim strlinkUp1 As String
        Dim strMnutyp As String
        Dim strScript As String
        Dim strCurrentQueryString As String
        Try
            ds = New DataSet
            ' Works like ProcBtnUp, but it asks FnGetTopMenuDetl for the target and registers its
            ' script under "CloseMenu". It still calls the same FnLinkUp function.
            ds = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If ds.Tables.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    strCurrentQueryString = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim(), "String")

                    strLinkUp1 = FnChkDBNull(.Item("link").Trim(), "String")
                    strMnutyp = FnChkDBNull(.Item("MnuType").Trim(), "String")

                    If strMnutyp = "M" Then
                        strLinkUp = strLinkUp1
                    Else
                        strLinkUp = strLinkUp1 + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strCurrentQueryString
                End With
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUp & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            ' The key is the screen id plus "EntColl". Different screens in one session keep
            ' separate arrays, while two windows on the same screen share one.
            Dim strkey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strkey & "EntColl") Is Nothing Then
                Session.Add(strkey & "EntColl", ColnEntVar)
            Else
                Session(strkey & "EntColl") = ColnEntVar
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strkey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strkey & "EntColl") IsNot Nothing Then
                ' If nothing is stored yet, procInitEntVar builds the array fresh from the current
                ' session and hidden-field values.
                ColnEntVar = Session(strkey & "EntColl")
            Else

                procInitEntVar()
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()

        Try
            ' Uses the same screen-id key scheme with the "Dsflds" suffix, so the dataset and the
            ' environment array for a screen are stored side by side.
            Dim strkey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strkey & "Dsflds") Is Nothing Then
                Session.Add(strkey & "Dsflds", dsFlds)
            Else
                Session(strkey & "Dsflds") = dsFlds
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strkey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Unlike GetEntColFrmStorage, there is no fallback here. If nothing is stored, dsFlds
            ' keeps whatever it already held.
            If Session(strkey & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strkey & "Dsflds")
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Assign the page level session values to Hidden Variables
    Private Sub ProcRefreshSessions()
        Try
            'Getting the language code based on the User Browser setting from Session Variable. If the User Browser is not set then getting the Language Code from the Branch Entity
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            '---- getting business date from Login entity
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The status panel shows the server's current date, which is separate from the
            ' business date taken from session just above.
            sbDatePnl.InnerText = Date.Now.Date()
            FnRecModifyStatus(False)

            'Assigning the ScreenType for the requested Screen Id from querystring

            StrScrType = Request.QueryString("SCRTYP")
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Assign the Entity variables values and array in to hidden variables
    Private Sub ProcAsgnEntValues()

        Try
            ' Positions 1, 2 and 3 of the hidden field feed the menu id, the screen id and the
            ' displayed menu path.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' The user panel shows the user id followed by the job role in brackets, for example
            ' "U1[TELLER]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ' Save ie Draft
    Private Sub ProcDraftAction()
        Try
            ' Select Case True runs FnSaveValues exactly once. Any result other than "-1" is shown
            ' as a message using ToolTxt with False, and "-1" falls through to the success branch.
            Select Case True
                Case FnSaveValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    ' ToolTxt and a "#" are put in front of the existing value, so successive
                    ' actions build up a list, for example "Save#" and then "Approve#Save#".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' Both clear flags are set True after a successful save, while the retrieval
                    ' actions set them False so that the loaded values stay on screen.
                    ViewState("ClrKeyFlds") = True
                    ViewState("ClrNonKeyFlds") = True
                    ' HdnErrMsgTxt is set to "-1" before the success message is shown with code
                    ' "F".
                    HdnErrMsgTxt.Value = "-1"
                    FnShowMsgPage("F", True)
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Get History
    Private Sub ProcGetHistoryAction()
        Try
            Select Case True
                ' History retrieval shows the non-key fields with (False, True), while draft
                ' retrieval uses (True, True). Both then enable the button controls.
                Case FnGetHistoryValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                    ' Focus moves to txtGetIt after a successful history load.
                    SetFocus("txtGetIt")
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Get ie Draft
    Private Sub ProcGetDraftAction()
        Try
            Select Case True
                Case FnGetDraftValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    ' The first argument is True here and False for history, so draft retrieval
                    ' passes different flags to FnShowNonKeyFlds than history does.
                    FnShowNonKeyFlds(True, True)
                    FnEnableBtnCtls(True)
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Get Unauthorised
    Private Sub ProcGetUnauthorised()
        Try
            Select Case True
                Case FnGetUnauthorised() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    ' Unauthorised retrieval passes (False, False) and also disables the key and
                    ' sub-key controls, so the retrieved record's keys cannot be edited.
                    FnShowNonKeyFlds(False, False)
                    FnEnableKeyCtls(False)
                    FnEnableSubKeyCtls(False)
                    FnEnableBtnCtls(True)
                    SetFocus("txtGetIt")
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Approval
    Private Sub ProcApprovalAction()
        Try
            Select Case True
                ' Approval, Reject and Confirm all call FnSaveValues and differ only in the
                ' message code passed on success: "AP", "R" or "CN".
                Case FnSaveValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("ClrKeyFlds") = True
                    ViewState("ClrNonKeyFlds") = True
                    HdnErrMsgTxt.Value = "-1"
                    FnShowMsgPage("AP", True)
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Reject
    Private Sub ProcRejectAction()
        Try
            Select Case True
                Case FnSaveValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("ClrKeyFlds") = True
                    ViewState("ClrNonKeyFlds") = True
                    HdnErrMsgTxt.Value = "-1"
                    FnShowMsgPage("R", True)
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Confirm
    Private Sub ProcConfirmAction()
        Try
            Select Case True
                Case FnSaveValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("ClrKeyFlds") = True
                    ViewState("ClrNonKeyFlds") = True
                    HdnErrMsgTxt.Value = "-1"
                    FnShowMsgPage("CN", True)
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Execute
    Private Sub ProcExecuteAction()
        Try
            Select Case True
                ' On success, Execute does not call FnRetriveFromDs and does not touch the toolbar
                ' history or the ViewState flags. It only records "-1" and shows code "E".
                Case FnExecuteValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    HdnErrMsgTxt.Value = "-1"
                    FnShowMsgPage("E", True)
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Print
    Private Sub ProcPrintAction()
        Try
            Select Case True
                Case FnPrintValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    Dim dr As DataRow
                    ' The report URL is read from the URL column of the first row of TBLCONTROLDEF
                    ' in dsFlds, so dsFlds must already be loaded, for example through
                    ' GetDsfldsFrmSession.
                    dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(dr("URL"))
                    dr = Nothing
                    ' After the report is generated, focus goes back to the first control instead
                    ' of showing a success message.
                    FnFocusToFirstCtl()
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    'Delete
    Private Sub ProcDeleteAction()
        Try
            Select Case True
                ' Delete updates the toolbar history and shows code "D", but it leaves the
                ' ViewState clear flags at their current values.
                Case FnDeleteValues() <> "-1"
                    FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Case Else
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    HdnErrMsgTxt.Value = "-1"
                    FnShowMsgPage("D", True)
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region

End Class
