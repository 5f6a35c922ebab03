Imports System.IO
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports TTDataAccess
Imports OM_CustInfo.OM_MainPage
Imports TThmeApp
Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page

#Region "HTML Control Declaration"
#End Region

    Private Sub procInitEntVar()
        Try

            'Currently 24 control fields are considered as entity variables.

            ReDim ColnEntVar(23)

            'User id
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'User Job Role
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'User Login Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'User Login Time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'Menu Id   
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'Screen Id
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'Operation tag
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'Record status of the task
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

            'Get Company Name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'Record Modified status of the task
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
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Dim dsBtnUp As DataSet
        Dim DrBtnUp As DataRow
        Dim strMnuType As String
        Dim strLink As String
        Dim strscript As String
        Dim strUrl As String
        Dim strHdnValue As String
        Dim ex As Exception
        Try
            dsBtnUp = New DataSet
            dsBtnUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + (Now.TimeOfDay.ToString), _
                                            FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsBtnUp.Tables.Count > 0 Then
                DrBtnUp = dsBtnUp.Tables(0).Rows(0)
                strHdnValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrBtnUp("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrBtnUp("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrBtnUp("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrBtnUp("AccessRights").Trim, "String")

                strLink = FnChkDBNull(DrBtnUp("link").Trim, "String")
                strMnuType = FnChkDBNull(DrBtnUp("MnuType").Trim, "String")

                If strMnuType = "M" Then
                    'If menu is selected
                    strUrl = strLink
                Else
                    'If screen is selected
                    strUrl = strLink & _
                             "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & _
                             "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                             "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & _
                             "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnValue
                DrBtnUp = Nothing

                strscript = "<SCRIPT language='javascript'>FnLinkUp('" + strUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strscript)
            End If

        Catch ex
            Throw
        End Try
    End Sub


    Private Sub ProcBtnClose()
        Dim dsBtnClose As DataSet
        Dim DrBtnClose As DataRow
        Dim strMnuType As String
        Dim strLink As String
        Dim strscript As String
        Dim strUrl As String
        Dim strHdnValue As String
        Dim ex As Exception
        Try
            dsBtnClose = New DataSet
            dsBtnClose = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + (Now.TimeOfDay.ToString), _
                                            FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsBtnClose.Tables.Count > 0 Then
                DrBtnClose = dsBtnClose.Tables(0).Rows(0)

                strHdnValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrBtnClose("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrBtnClose("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrBtnClose("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrBtnClose("AccessRights").Trim, "String")

                strLink = FnChkDBNull(DrBtnClose("link").Trim, "String")
                strMnuType = FnChkDBNull(DrBtnClose("MnuType").Trim, "String")

                If strMnuType = "M" Then
                    'If menu is selected
                    strUrl = strLink
                Else
                    'If screen is selected
                    strUrl = strLink & _
                             "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & _
                             "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                             "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & _
                             "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnValue
                DrBtnClose = Nothing

                strscript = "<SCRIPT language='javascript'>FnLinkUp('" + strUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strscript)
            End If

        Catch ex
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strKeyColn As String
            strKeyColn = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strKeyColn & "EntColl") Is Nothing Then
                Session.Add(strKeyColn & "EntColl", ColnEntVar)
            Else
                'Update Storage if new set of controls are loaded 
                'into same session for the same screen.
                Session(strKeyColn & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strKeyColn As String
            strKeyColn = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strKeyColn & "EntColl") IsNot Nothing Then
                ColnEntVar = CType(Session(strKeyColn & "EntColl"), Collection())
            Else
                'Call this function if none of the screen's control collection is available
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strKeyVal As String
            strKeyVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strKeyVal + "Dsflds") Is Nothing Then
                'If screen is loaded first time 
                Session.Add(strKeyVal + "Dsflds", dsFlds)
            Else
                'If the screen is opened again in the same session,
                'update the Dsflds with the new flds
                Session(strKeyVal + "Dsflds") = dsFlds
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strKeyVal As String
            strKeyVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strKeyVal + "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strKeyVal + "Dsflds"), DataSet)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            'Get Lang Code
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            'Get Business Date
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date()
            FnRecModifyStatus(False)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues()
        Try
            'Menu Id
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            'Screen Id
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            'Menu Path
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            'Bank Name & Branch
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")

            LBLCmpName.Text = Session("evCmpName")

            'Product Description
            tdPrdDesc.InnerText = Session("evPrdDesc")

            'User and Role
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch ex As Exception
            Throw

        End Try
    End Sub

#Region "Action Class Sub Procedures"

    Private Sub ProcDraftAction()
        Dim strActResult As Object

        Try
            strActResult = FnSaveValues()

            If strActResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Dim strActResult As Object

        Try
            strActResult = FnGetHistoryValues()

            If strActResult <> "-1" Then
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

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Dim strActResult As Object

        Try
            strActResult = FnGetDraftValues()

            If strActResult <> "-1" Then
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

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Dim strActResult As Object

        Try
            strActResult = FnGetUnauthorised()

            If strActResult <> "-1" Then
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()

        Dim strActResult As Object
        Try
            strActResult = FnSaveValues()

            If strActResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Dim strActResult As Object

        Try

            strActResult = FnSaveValues()

            If strActResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Dim strActResult As Object

        Try

            strActResult = FnSaveValues()

            If strActResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Dim strActResult As Object

        Try

            strActResult = FnExecuteValues()
            If strActResult <> "-1" Then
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
        Dim strActResult As Object

        Try
            strActResult = FnPrintValues()
            If strActResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drUrlval As DataRow
                drUrlval = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drUrlval.Item("URL"))
                drUrlval = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Dim strActResult As Object

        Try

            strActResult = FnDeleteValues()

            If strActResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
