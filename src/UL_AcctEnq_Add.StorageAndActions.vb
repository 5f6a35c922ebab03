Imports System.Web.UI.Page
Imports System.Web.UI
Imports eHCMSBS
Imports CustInfoBS
Imports System.Data
Imports System.Collections.ObjectModel
Imports System.Web.UI.WebControls
Imports CustInfoOM
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls

Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

#Region "Variable declaration/function"
#End Region

#Region " Enterprise Variables "

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session.Item("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session.Item("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session.Item("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session.Item("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session.Item("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session.Item("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session.Item("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session.Item("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session.Item("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session.Item("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session.Item("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)
            ' Code added for the Generation of Unique Key.
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)
            ' Code end for the Generation of Unique Key.
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session.Item("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            'Modified and Created Details Flag
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)


            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)


            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)
            'Modified and Created Details Flag end


        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Button(s) Registry "

    Private Sub ProcBtnUp()
        Dim ds As DataSet
        Dim strSUPath, strLinkUrl, strMnuType, strScript As String
        Try
            'Create the dataset and get the menu detail, passing the row level of its parent menu item
            ds = New DataSet
            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session.Item("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session.Item("evUsrId"), Session.Item("evJobRole"))

            If ds.Tables.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                Dim savepageqstring As String
                savepageqstring = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("AccessRights").Trim, "String")
                strSUPath = FnChkDBNull(dr.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(dr.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strSUPath
                Else
                    strLinkUrl = strSUPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = savepageqstring

                dr = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub ProcBtnClose()
        Dim ds As DataSet
        Dim strSUPath, strLinkUrl, strMnuType, strScript As String

        Try
            'Create the dataset and get the menu detail, passing the row level of its parent menu item
            ds = New DataSet
            ds = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session.Item("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session.Item("evUsrId"), Session.Item("evJobRole"))

            If ds.Tables.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                Dim savepageqstring As String
                savepageqstring = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("AccessRights").Trim, "String")
                strSUPath = FnChkDBNull(dr.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(dr.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strSUPath
                Else
                    strLinkUrl = strSUPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = savepageqstring

                dr = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " View State/Data Set Registry "

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Session Registry "

    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session.Item("evUsrBrwLang")) Then
                strlang = Session.Item("evUsrBrwLang")
            Else
                strlang = Session.Item("evBrDefLangId")
            End If

            ''Get the busday in view state
            tdBusDt.InnerText = Session.Item("evBusnsDt")
            sbDatePnl.InnerText = Now.Date

            ''Set the modify status flag to false
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Page Header(s) Registry "

    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session.Item("evPrdDesc")
            sbUsrPnl.InnerText = Session.Item("evUsrId") & "[" & Session.Item("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Action Invoker(s) "

    Private Sub ProcDraftAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchan e
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                'Display successful save prompt
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcGetHistoryAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnGetHistoryValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchange
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcGetDraftAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnGetDraftValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchange
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If

        Catch
            Throw
        End Try
    End Sub


    ''To get Unauthorised record by operator -  Present in CGMAbsExit , Need to be excluded for this page.
    Private Sub ProcGetUnauthorised()
        Dim RetStatus As Object
        Try
            RetStatus = FnGetUnauthorised()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchange
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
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
        Dim RetStatus As Object
        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnClearCtls()
                FnClearDataset()
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchan e
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                'Display successful save prompt
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcRejectAction()
        Dim RetStatus As Object

        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchan e
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                'Display successful save prompt
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcConfirmAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchan e
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                'Display successful save prompt
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcExecuteAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnExecuteValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                'Display successful save prompt
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcPrintAction()
        Dim RetStatus As Object
        Dim drDef As DataRow

        Try
            RetStatus = FnPrintValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                drDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drDef("URL"))
                drDef = Nothing
                Call FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcDeleteAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnDeleteValues()

            If RetStatus <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                'Add the array element from client button to the dyntoolbar change array in hidden dyn tbchan e
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Display successful save prompt
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch
            Throw
        End Try
    End Sub


#End Region

End Class
