Imports System.Data
Imports System.Xml
Imports TTDataAccess.General
Imports TTtext.TTText
Imports WELNONOFRW.THEMEProcScrTool
Imports WELNONO.THEMEProcScrToolBar
Imports OM_CustInfo.CustInfo

Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    Private Sub procInitEntVar()
        Try
            'Initializing Entity Variables as a collection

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

    Private Sub ProcBtnUp()
        Dim script As String
        Dim DsMenu As DataSet
        Dim DrMenu As DataRow
        Dim strPrevMenuLink, strPrevMenuType As String

        Try
            DsMenu = New DataSet
            DsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If DsMenu.Tables.Count > 0 Then
                Dim strPassThrgrecpath As String

                DrMenu = DsMenu.Tables(0).Rows(0)
                strPassThrgrecpath = HdnPageQryStrVal.Value

                'Parent Query string ID to the Link
                HdnPageQryStrVal.Value = FnChkDBNull(DrMenu("MId").Trim, "String") + "|"

                'Parent Screen ID to the Link
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("ScrId").Trim, "String") + "|"

                'Parent Menu Path to the Link
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("MenuPath").Trim, "String") + "|"

                'Parent Screen access rights to the Link
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("AccessRights").Trim, "String")

                ' Gets the previous menu link
                strPrevMenuLink = CType(FnChkDBNull(DrMenu("link").Trim, "String"), String)

                ' Gets the previous menu type 

                strPrevMenuType = CType(FnChkDBNull(DrMenu("MnuType").Trim, "String"), String)
                If strPrevMenuType = "M" Then  'If the Previous Menu is a Main Menu

                    strPrevMenuLink = strPrevMenuLink

                Else
                    strPrevMenuLink = strPrevMenuLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                                                        "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = strPassThrgrecpath
                DrMenu = Nothing
                script = "<SCRIPT language='javascript'>FnLinkUp('" & strPrevMenuLink & "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", script)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim script As String
        Dim DsMenu As DataSet
        Dim DrMenu As DataRow
        Dim strPrevMenuLink, strPrevMenuType As String

        Try
            DsMenu = New DataSet
            DsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If DsMenu.Tables.Count > 0 Then
                Dim strPassThrgrecpath As String

                DrMenu = DsMenu.Tables(0).Rows(0)
                strPassThrgrecpath = HdnPageQryStrVal.Value

                'Parent Query string ID to the Link
                HdnPageQryStrVal.Value = FnChkDBNull(DrMenu("MId").Trim, "String") + "|"

                'Parent Screen ID to the Link
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("ScrId").Trim, "String") + "|"

                'Parent Menu Path to the Link
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("MenuPath").Trim, "String") + "|"

                'Parent Screen access rights to the Link
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("AccessRights").Trim, "String")

                ' Gets the previous menu link
                strPrevMenuLink = CType(FnChkDBNull(DrMenu("link").Trim, "String"), String)

                ' Gets the previous menu type 

                strPrevMenuType = CType(FnChkDBNull(DrMenu("MnuType").Trim, "String"), String)
                If strPrevMenuType = "M" Then  'If the Previous Menu is a Main Menu

                    strPrevMenuLink = strPrevMenuLink

                Else
                    strPrevMenuLink = strPrevMenuLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                                                        "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = strPassThrgrecpath
                DrMenu = Nothing
                script = "<SCRIPT language='javascript'>FnLinkUp('" & strPrevMenuLink & "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", script)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()

        Try

            Dim strkey As String

            strkey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strkey & "EntColl") Is Nothing Then
                Session.Add(strkey & "EntColl", ColnEntVar)
            Else
                Session(strkey & "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()

        Try

            Dim strkey As String

            strkey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strkey & "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(strkey & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()

        Try

            Dim strkey As String

            strkey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strkey & "Dsflds") Is Nothing Then
                Session.Add(strkey & "Dsflds", dsFlds)
            Else
                Session(strkey & "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()

        Try

            Dim strkey As String

            strkey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strkey & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strkey & "Dsflds"), DataSet)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try

            ' GENENERAL SECTION 

            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

            'Get the screen type flag to get the additional Modes of operation if any

            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcAsgnEntValues()

        Try

            'Assign Menu and Screen ids for Launching Help.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            'Assign the menu path 
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            'Assign Bank and Branch Information.
            tdBankName.InnerText = (Session("evBnkName") & "-" & Session("evBrName"))

            ' Asign the Company Name
            LBLCmpName.Text = Session("evCmpName")

            'Assign Product Description.
            tdPrdDesc.InnerText = Session("evPrdDesc")

            'Assign the User Information.
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcDraftAction()

        Try
            Dim result As Object
            result = FnSaveValues()
            If result <> "-1" Then

                FnShowMsgPage(ToolTxt.Value.Trim, False)

            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)

            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()

        Try
            Dim result As Object
            result = FnGetHistoryValues()
            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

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

    Private Sub ProcGetDraftAction()

        Try
            Dim result As Object
            result = FnGetDraftValues()
            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcGetUnauthorised()

        Try

            Dim result As Object

            result = FnGetUnauthorised()

            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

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

    Private Sub ProcApprovalAction()
        Try

            Dim result As Object
            result = FnSaveValues()
            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' If the code come to here then may be that user sees draft/approve buttons in tool bar
                ' and then clicks on approve or draft then only this code will get executed so by default
                '  we should set the errormessage to successful .
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcRejectAction()
        Try

            Dim result As Object
            result = FnSaveValues()
            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' If the code come to here then may be that user sees draft/approve buttons in tool bar
                ' and then clicks on approve or draft then only this code will get executed so by default
                '  we should set the errormessage to successful .
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try

            Dim result As Object
            'Confirm is nothing but approve of unauthorised.
            result = FnSaveValues()
            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' If the code come to here then may be that user sees draft/approve buttons in tool bar
                ' and then clicks on approve or draft then only this code will get executed so by default
                '  we should set the errormessage to successful .
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)

            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try

            Dim result As Object
            result = FnExecuteValues()
            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try

            Dim result As Object
            Dim drnodes As DataRow

            result = FnPrintValues()

            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                drnodes = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CType(drnodes.Item("URL"), String))
                drnodes = Nothing

                FnFocusToFirstCtl()

            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcDeleteAction()
        Try

            Dim result As Object

            result = FnDeleteValues()

            If result <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("D", True)

            End If

        Catch
            Throw
        End Try
    End Sub


End Class
