Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Collections.Generic
Imports System.Web

Imports TTDBCom
Partial Public Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page

#Region "Procedure to Initialise Entry Varables collection "
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT",,)                  '  User ID
            ColnEntVar(0).Add("evUsrId", "NAME",,)

            ColnEntVar(1) = New Collection                                   '  Job ROle
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT",,)
            ColnEntVar(1).Add("evJobRole", "NAME",,)

            ColnEntVar(2) = New Collection                                   '  Logical Date
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT",,)
            ColnEntVar(2).Add("evLogDt", "NAME",,)

            ColnEntVar(3) = New Collection                                   '  Logical Time
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT",,)
            ColnEntVar(3).Add("evLogTime", "NAME",,)

            ColnEntVar(4) = New Collection                                   '  Menu id
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT",,)
            ColnEntVar(4).Add("evMnuId", "NAME",,)

            ColnEntVar(5) = New Collection                                   '  Screen id
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT",,)
            ColnEntVar(5).Add("evScrId", "NAME",,)

            ColnEntVar(6) = New Collection                                   '  Operation Tag
            ColnEntVar(6).Add("Z", "INNERTEXT",,)
            ColnEntVar(6).Add("evOprtnTag", "NAME",,)

            ColnEntVar(7) = New Collection                                   '  Record Status
            ColnEntVar(7).Add("", "INNERTEXT",,)
            ColnEntVar(7).Add("evRecStatus", "NAME",,)

            ColnEntVar(8) = New Collection                                   '  Task Name
            ColnEntVar(8).Add("", "INNERTEXT",,)
            ColnEntVar(8).Add("evTaskName", "NAME",,)

            ColnEntVar(9) = New Collection                                  '  Bank Branch ID
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT",,)
            ColnEntVar(9).Add("evBrId", "NAME",,)


            ColnEntVar(10) = New Collection                                 '  Bank Branch Name
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT",,)
            ColnEntVar(10).Add("evBrName", "NAME",,)

            ColnEntVar(11) = New Collection                                 '  Bank Branch Busns. Date
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT",,)
            ColnEntVar(11).Add("evBusnsDt", "NAME",,)

            ColnEntVar(12) = New Collection                                 '  Bank Branch Country ID
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT",,)
            ColnEntVar(12).Add("evBrCyId", "NAME",,)

            ColnEntVar(13) = New Collection                           '  Bank Branch Default Language ID
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT",,)
            ColnEntVar(13).Add("evBrDefLangId", "NAME",,)

            ColnEntVar(14) = New Collection                          '  Access Rights
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT",,)
            ColnEntVar(14).Add("evAccessRights", "NAME",,)


            ColnEntVar(15) = New Collection                         'Current working dt and tm
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT",,)
            ColnEntVar(15).Add("evDateTime", "NAME",,)

            ColnEntVar(16) = New Collection                         'Users browser language
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT",,)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME",,)

            ColnEntVar(17) = New Collection                                   'Session Name;
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT",,)
            ColnEntVar(17).Add("evGenUniqueID", "NAME",,)

            ColnEntVar(18) = New Collection                                   'Overriding Value
            ColnEntVar(18).Add("", "INNERTEXT",,)
            ColnEntVar(18).Add("evOMSplValue", "NAME",,)

            ColnEntVar(19) = New Collection                                   'Exceeding Limit Values
            ColnEntVar(19).Add("", "INNERTEXT",,)
            ColnEntVar(19).Add("evOMSessionValue", "NAME",,)

            ColnEntVar(20) = New Collection                                   'Company name
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT",,)
            ColnEntVar(20).Add("evCmpName", "NAME",,)

            ColnEntVar(21) = New Collection                                   'Record Modified status 
            ColnEntVar(21).Add("", "INNERTEXT",,)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME",,)

            ColnEntVar(22) = New Collection                                   'Modified By
            ColnEntVar(22).Add("", "INNERTEXT",,)
            ColnEntVar(22).Add("evModifiedBy", "NAME",,)

            ColnEntVar(23) = New Collection                                   'Modified Date
            ColnEntVar(23).Add("", "INNERTEXT",,)
            ColnEntVar(23).Add("evModifiedDate", "NAME",,)

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Button Procedures"

    'Procedure to note Browse screen url for user clicking link button Upmenu

    Private Sub ProcBtnUp()
        Dim rowUpMenu As DataRow
        Dim ds As DataSet
        Dim strLink As String
        Dim strLinkUrl As String
        Dim strScript As String
        Dim MnuType As String
        Dim strTemp As String
        Try
            ds = New DataSet
            ds = ObjOmMgr.FnGetUpMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            If ds.Tables.Count > 0 Then
                rowUpMenu = ds.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(rowUpMenu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(rowUpMenu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(rowUpMenu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(rowUpMenu.Item("AccessRights").Trim, "String")
                strLink = FnChkDBNull(rowUpMenu.Item("link").Trim, "String")
                MnuType = FnChkDBNull(rowUpMenu.Item("MnuType").Trim, "String")
                If MnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTemp
                rowUpMenu = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", strScript)
            End If
        Catch
            Throw

        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim rowCloseMenu As DataRow
        Dim ds As DataSet
        Dim strLink As String
        Dim strLinkUrl As String
        Dim strScript As String
        Dim MnuType As String
        Dim strTemp As String
        Try
            ds = New DataSet
            ds = ObjOmMgr.FnGetTopMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            If ds.Tables.Count > 0 Then
                rowCloseMenu = ds.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(rowCloseMenu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(rowCloseMenu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(rowCloseMenu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(rowCloseMenu.Item("AccessRights").Trim, "String")
                strLink = FnChkDBNull(rowCloseMenu.Item("link").Trim, "String")
                MnuType = FnChkDBNull(rowCloseMenu.Item("MnuType").Trim, "String")
                If MnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTemp
                rowCloseMenu = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch
            Throw

        End Try
    End Sub

#End Region

#Region "Storing in the Session Object"

#Region "Procedure to Add Entry Variable Collection to the Session Object "

    Private Sub AsgnEntColintoStorage()
        Dim strName As String

        Try
            strName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strName & "EntColl") Is Nothing Then
                Session.Add((strName & "EntColl"), ColnEntVar)
            Else
                Session.Item(strName & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        Finally
        End Try
    End Sub
#End Region

#Region "Procedure to get Entry Variable Collection from the Session Object "

    Private Sub GetEntColFrmStorage()
        Dim strName As String
        Try
            strName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strName & "EntColl") IsNot Nothing Then
                ColnEntVar = CType(CType(Session(strName & "EntColl"), Object), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        Finally
        End Try
    End Sub
#End Region

#Region "Procedure to Add DataSet Fields to the Session Object"
    Private Sub AsgnDsfldsintoSession()
        Dim strScrName As String
        Try
            strScrName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrName & "Dsflds") Is Nothing Then
                Session.Add((strScrName & "Dsflds"), dsFlds)
            Else
                Session.Item(strScrName & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        Finally
        End Try
    End Sub
#End Region

#Region "Procedure to Get DataSet Fields to the Session Object"

    Private Sub GetDsfldsFrmSession()
        Dim strScrName As String
        Try
            strScrName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrName & "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strScrName & "Dsflds"), DataSet)
            Else
            End If
        Catch
            Throw
        Finally
        End Try
    End Sub
#End Region

#Region "Procedure to Refresh session variables "
    Private Sub ProcRefreshSessions()
        Try

            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CType(Session("evUsrBrwLang"), String)
            Else
                strlang = CType(Session("evBrDefLangId"), String)
            End If

            tdBusDt.InnerText = CType(Session("evBusnsDt"), String)
            sbDatePnl.InnerText = CType(Now.Date, String)
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Assign entry values "
    Private Sub ProcAsgnEntValues()
        Try
            ''Assign values to Hidden variable
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            'Assign Values to Top Level Panel
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = CType(Session("evPrdDesc"), String)

            'Assign Values to Lower Level Control
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to actions which are to be performed on ACTION DRAFT "
    Private Sub ProcDraftAction()
        Dim strval As Object
        Try
            strval = FnSaveValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to actions which are to be performed on ACTION GET HISTORY "
    Private Sub ProcGetHistoryAction()
        Dim strval As Object
        Try
            strval = FnGetHistoryValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" + HDNDynTlBrChange.Value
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
#End Region

#Region "Procedure to actions which are to be performed on ACTION GET DRAFT "
    Private Sub ProcGetDraftAction()
        Dim strval As Object
        Try
            strval = FnGetDraftValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to actions which are to be performed on ACTION APPROVAL LIST"
    Private Sub ProcGetUnauthorised()
        Dim strVal As Object
        Try
            strVal = FnGetUnauthorised()
            If Not strVal = "-1" Then
                FnShowMsgPage((ToolTxt.Value.Trim), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" + HDNDynTlBrChange.Value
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
#End Region

#Region "Procedure to actions which are to be performed on ACTION Approve "
    Private Sub ProcApprovalAction()
        Dim strval As Object
        Try
            strval = FnSaveValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)

            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to actions which are to be performed on ACTION REJECT "
    Private Sub ProcRejectAction()
        Dim strval As Object
        Try
            strval = FnSaveValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to actions which are to be performed on ACTION CONFIRM "
    Private Sub ProcConfirmAction()
        Dim strval As Object
        Try
            strval = FnSaveValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)

            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to actions which are to be performed on ACTION Execute "
    Private Sub ProcExecuteAction()
        Dim strval As Object
        Try
            strval = FnExecuteValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region "Procedure to actions which are to be performed on Print"
    Private Sub ProcPrintAction()
        Dim rowControlDef As DataRow
        Dim strval As Object
        Try
            strval = FnPrintValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                rowControlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(rowControlDef.Item("URL"))
                rowControlDef = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to actions which are to be performed on Delete "
    Private Sub ProcDeleteAction()
        Dim strval As Object
        Try
            strval = FnDeleteValues()
            If Not strval = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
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
