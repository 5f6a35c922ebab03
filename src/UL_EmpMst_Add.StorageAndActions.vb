Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM_CustInfo.OM
Imports OM_CustInfo.OMCommon

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

    'CHANGE NO -34 BEGIN
    'CHANGE NO -34 END

    ' CHANGE NO: 178 BEGIN

    Private Sub procInitEntVar()
        Try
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

    '************************************ Menubutton related procedures ******************************************************
    Private Sub ProcBtnUp() 'Validated
        Dim dsOMContDt As DataSet
        Dim StrLink As String
        Dim StrHref As String
        Dim StrMnuTyp As String
        Dim StrScript As String
        Dim StrTmpHdnVal As String

        Try
            dsOMContDt = New DataSet
            dsOMContDt = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsOMContDt.Tables.Count > 0 Then ' Check for atleast one row is found or not.
                Dim drOMContDt As DataRow = dsOMContDt.Tables(0).Rows(0)
                StrTmpHdnVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(drOMContDt("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drOMContDt("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drOMContDt("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drOMContDt("AccessRights").Trim, "String")

                StrLink = FnChkDBNull(drOMContDt("link").Trim, "String")
                StrMnuTyp = FnChkDBNull(drOMContDt("MnuType").Trim, "String")

                If StrMnuTyp = "M" Then
                    StrHref = StrLink

                Else
                    StrHref = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If

                HdnPageQryStrVal.Value = StrTmpHdnVal
                drOMContDt = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrHref & "')</SCRIPT>"
                Call RegisterStartupScript("UpMenu", StrScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose() 'Validated
        Dim dsOMContDt As DataSet
        Dim StrLink As String
        Dim StrHref As String
        Dim StrMnuTyp As String
        Dim StrScript As String
        Dim StrTmpHdnVal As String

        Try
            dsOMContDt = New DataSet
            dsOMContDt = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsOMContDt.Tables.Count > 0 Then ' Check for atleast one row is found or not.
                Dim drOMContDt As DataRow = dsOMContDt.Tables(0).Rows(0)
                StrTmpHdnVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(drOMContDt("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drOMContDt("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drOMContDt("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drOMContDt("AccessRights").Trim, "String")

                StrLink = FnChkDBNull(drOMContDt("link").Trim, "String")
                StrMnuTyp = FnChkDBNull(drOMContDt("MnuType").Trim, "String")

                If StrMnuTyp = "M" Then
                    StrHref = StrLink

                Else
                    StrHref = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If

                HdnPageQryStrVal.Value = StrTmpHdnVal
                drOMContDt = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrHref & "')</SCRIPT>"
                Call RegisterStartupScript("CloseMenu", StrScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim CurrtAcPg As String

            CurrtAcPg = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(CurrtAcPg & "EntColl") Is Nothing Then
                'Add values
                Session.Add(CurrtAcPg & "EntColl", ColnEntVar)
            Else
                Session(CurrtAcPg & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim CurrtAcPg As String
            CurrtAcPg = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(CurrtAcPg & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(CurrtAcPg & "EntColl")
            Else
                Call procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim CurrtAcPg As String

            CurrtAcPg = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(CurrtAcPg & "Dsflds") Is Nothing Then
                'Add values
                Session.Add(CurrtAcPg & "Dsflds", dsFlds)
            Else
                Session(CurrtAcPg & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim CurrtAcPg As String
            CurrtAcPg = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(CurrtAcPg & "Dsflds") IsNot Nothing Then
                dsFlds = Session(CurrtAcPg & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcRefreshSessions()
        Try


            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

            'CHANGE NO -178 BEGIN
            StrScrType = Request.QueryString("SCRTYP")
            'CHANGE NO -178 END
        Catch
            Throw
        End Try
    End Sub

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

    Private Sub ProcDraftAction()
        Dim strRes As Object
        Try
            strRes = FnSaveValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                'iTLBRNew
                Call FnShowMsgPage("F", True)

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Dim strRes As Object
        Try
            strRes = FnGetHistoryValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                Call SetFocus("txtGetIt")

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Dim strRes As Object
        Try
            strRes = FnGetDraftValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Dim strRes As Object
        Try
            strRes = FnGetUnauthorised()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                Call SetFocus("txtGetIt")

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Dim strRes As Object
        Try
            strRes = FnSaveValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                'iTLBRNew
                Call FnShowMsgPage("AP", True)

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()

        Dim strRes As Object
        Try
            strRes = FnSaveValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                'iTLBRNew
                Call FnShowMsgPage("R", True)

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()

        Dim strRes As Object
        Try
            strRes = FnSaveValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                'iTLBRNew
                Call FnShowMsgPage("CN", True)

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Dim strRes As Object
        Try
            strRes = FnExecuteValues()
            If strRes <> "-1" Then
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
        Dim strRes As Object
        Dim drDsp As DataRow
        Try
            strRes = FnPrintValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                drDsp = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                Call ProcGenerateRpt(drDsp("URL"))
                drDsp = Nothing
                FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcDeleteAction()

        Dim strRes As Object
        Try
            strRes = FnDeleteValues()
            If strRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'iTLBRNew
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"

                Call FnShowMsgPage("D", True)


            End If
        Catch
            Throw
        End Try
    End Sub

End Class
