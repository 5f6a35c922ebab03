Option Strict Off
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System
Imports System.Data
Imports System.Math
Imports System.Web.UI.HtmlControls

Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

#Region " User-Defined Procedures "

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
            'below lines generate a unique id for tasks
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            'Changes for Task #4059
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
            ' End of changes for task #4059


        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Try
            Const C_LINKREQDTLS As Integer = 0
            Const C_LINKDESC As Integer = 4
            Dim strNavigateUrl, strUpLink, strMnuType, Script, strHdnvalue As String
            Dim DrwLinkDtls As DataRow
            Dim dsLinkTree As New DataSet
            dsLinkTree = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsLinkTree.Tables.Count > 0 Then

                DrwLinkDtls = dsLinkTree.Tables(C_LINKREQDTLS).Rows(0)

                'Retain the initial page hdn value
                strHdnvalue = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrwLinkDtls.Item("MId").Trim, "String") + "|"

                'Attach the access rights parameter

                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("AccessRights").Trim, "String")
                strNavigateUrl = FnChkDBNull(DrwLinkDtls.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(DrwLinkDtls.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strUpLink = strNavigateUrl
                Else
                    strUpLink = strNavigateUrl + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, C_LINKDESC) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If
                HdnPageQryStrVal.Value = strHdnvalue
                DrwLinkDtls = Nothing

                Script = "<SCRIPT language='javascript'>FnLinkUp('" + strUpLink + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", Script)


            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Const C_LINKREQDTLS As Integer = 0
            Const C_LINKDESC As Integer = 4
            Dim strNavigateUrl, strUpLink, strMnuType, Script, strHdnvalue As String
            Dim DrwLinkDtls As DataRow
            Dim dsLinkTree As New DataSet
            dsLinkTree = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsLinkTree.Tables.Count > 0 Then
                DrwLinkDtls = dsLinkTree.Tables(C_LINKREQDTLS).Rows(0)

                'Retain the initial page hdn value
                strHdnvalue = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrwLinkDtls.Item("MId").Trim, "String") + "|"
                'Attach the access rights parameter
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("AccessRights").Trim, "String")
                strNavigateUrl = FnChkDBNull(DrwLinkDtls.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(DrwLinkDtls.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strUpLink = strNavigateUrl
                Else
                    strUpLink = strNavigateUrl + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, C_LINKDESC) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If
                HdnPageQryStrVal.Value = strHdnvalue
                DrwLinkDtls = Nothing

                Script = "<SCRIPT language='javascript'>FnLinkUp('" + strUpLink + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", Script)

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "EntColl") Is Nothing Then
                Session.Add(ScrId + "EntColl", ColnEntVar)
            Else
                Session.Item(ScrId + "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(ScrId + "EntColl") Is Nothing Then
                ColnEntVar = DirectCast(Session(ScrId + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "Dsflds") Is Nothing Then
                Session.Add(ScrId + "Dsflds", dsFlds)
            Else
                Session.Item(ScrId + "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(ScrId + "Dsflds") Is Nothing Then
                dsFlds = CType(Session(ScrId + "Dsflds"), DataSet)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            'Maintain multi-lingual texts
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CStr(Session("evUsrBrwLang"))
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = CStr(Session("evCmpName"))
            tdPrdDesc.InnerText = CStr(Session("evPrdDesc"))
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcDraftAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnSaveValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                'HdnErrMsgTxt.Value is assigned as -1 and pass "F" as function parameter For task 1797
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnGetHistoryValues()
            If returnvalue <> "-1" Then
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnGetDraftValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub ProcGetUnauthorised()
        Try
            Dim returnvalue As Object
            returnvalue = FnGetUnauthorised()
            If returnvalue <> "-1" Then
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnSaveValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                'HdnErrMsgTxt.Value is assigned as -1 and pass AP as function parameter For task 1797
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnSaveValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                'HdnErrMsgTxt.Value is assigned as -1 and pass R as function parameter For task 1797
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnSaveValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                'HdnErrMsgTxt.Value is assigned as -1 and pass CN as function parameter For task 1797
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnExecuteValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            Dim returnvalue As Object
            Dim DrwCtrl As DataRow
            returnvalue = FnPrintValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                DrwCtrl = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DrwCtrl.Item("URL"))
                DrwCtrl = Nothing
                FnFocusToFirstCtl()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            Dim returnvalue As Object
            returnvalue = FnDeleteValues()
            If returnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                'HdnErrMsgTxt.Value is assigned as -1 and pass D as function parameter For task 1797
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
