'** Namespace        : WELNONO
'** Class            : UL_LON_ReVal
'** Extends          : System.Web.UI.Page
'** Implements       : None

Imports BaseClsWebPg
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports TtDataAccess.Classes
Imports TTDateWeb

Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page

#Region "Variable Declarations "
#End Region

#Region "Controls "
#End Region

#Region "Procedure to Initialize the Entity Variables "
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            ' User Id
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")


            ' User Type
            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")


            ' Login Date
            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")


            ' Login Time
            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")


            ' Menu Id 
            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")


            ' Screen Id
            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")


            ' Operation Tag
            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")


            ' Record Status
            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")


            ' Task Name
            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")


            ' Branch Id
            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")


            ' Branch Name
            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")


            ' Business Date
            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")


            ' Currency Id
            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")


            ' Def Lang Id
            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")


            ' Access Rights
            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")


            ' Date Time
            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")


            ' Browser Language
            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")


            ' Generate Unique ID
            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")


            ' Special Value
            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")


            ' Session Value
            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")


            ' Company Name
            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")


            ' Record Modified Status
            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ' Entity Modified By
            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ' Entity Modified Date
            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "User Defined Procedures "

#Region "Button 'Up' Procedure "

    Private Sub ProcBtnUp()
        Dim dsUpScr As New DataSet
        Dim dtrUpScr As DataRow
        Dim strMPT As String          ' Menu path
        Dim strMenuPath As String     ' Menu path with parameters
        Dim strMnuType As String      ' Menu Type
        Dim strScript As String       ' For window open
        Dim strHdn As String          ' for the preserving query string value
        Try
            dsUpScr = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpScr.Tables.Count > 0 Then
                dtrUpScr = dsUpScr.Tables(0).Rows(0)
                strHdn = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrUpScr("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrUpScr("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrUpScr("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrUpScr("AccessRights").Trim(), "String")
                strMPT = FnChkDBNull(dtrUpScr("link").Trim(), "String")
                strMnuType = FnChkDBNull(dtrUpScr("MnuType").Trim(), "String")
                If strMnuType = "M" Then
                    strMenuPath = strMPT
                Else
                    strMenuPath = strMPT & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdn
                dtrUpScr = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strMenuPath & "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub


#End Region

#Region "Button 'Close' Procedure "

    Private Sub ProcBtnClose()
        Dim dsTopScr As New DataSet
        Dim dtrTopScr As DataRow
        Dim strMPT As String          ' Menu path
        Dim strMenuPath As String     ' Menu path with parameters
        Dim strMnuType As String      ' Menu Type
        Dim strScript As String       ' For window open
        Dim strHdn As String          ' for the preserving query string value
        Try
            dsTopScr = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopScr.Tables.Count > 0 Then
                dtrTopScr = dsTopScr.Tables(0).Rows(0)
                strHdn = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrTopScr("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrTopScr("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrTopScr("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrTopScr("AccessRights").Trim(), "String")
                strMPT = FnChkDBNull(dtrTopScr("link").Trim(), "String")
                strMnuType = FnChkDBNull(dtrTopScr("MnuType").Trim(), "String")
                If strMnuType = "M" Then
                    strMenuPath = strMPT
                Else
                    strMenuPath = strMPT & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdn
                dtrTopScr = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strMenuPath & "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Memory Allocation "

    ' Stores the entity collection in the session
    ' (effective to persist data when not posted)
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add((strScrId & "EntColl"), ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Gets previously created entity collection 
    ' (effective to persist data when not posted)
    Private Sub GetEntColFrmStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                Call procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Insert dataset with fields into memory
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add((strScrId & "Dsflds"), dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Obtain dataset with fields from memory
    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Refresh Sessions "
    Private Sub ProcRefreshSessions()
        Try
            ' Set session variables
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CType(Session("evUsrBrwLang"), String)
            Else
                strlang = CType(Session("evBrDefLangId"), String)
            End If

            ' Assign Business Date
            tdBusDt.InnerText = CType(Session("evBusnsDt"), String)

            ' Assign System Date 
            sbDatePnl.InnerText = CStr(System.DateTime.Now.Date)

            ' added for record modified status
            FnRecModifyStatus(False)

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Assign Entity Values "

    ' This procedure is called when
    ' you want to set the entity values

    Private Sub ProcAsgnEntValues()
        Try
            ' Assign Menu Id
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Assign Screen Id
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' Assign menu path
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            ' Assign bank name
            tdBankName.InnerText = CType(Session("evBnkName") & "-" & Session("evBrName"), String)

            ' Assign company name
            LBLCmpName.Text = CType(Session("evCmpName"), String)

            ' Assign product name
            tdPrdDesc.InnerText = CType(Session("evPrdDesc"), String)

            ' Assign user id and user type
            sbUsrPnl.InnerText = CType(Session("evUsrId") & "[" & Session("evJobRole") & "]", String)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Draft Action "

    Private Sub ProcDraftAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnSaveValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = True

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = True

            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


#Region "Get History Action "

    Private Sub ProcGetHistoryAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnGetHistoryValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = False

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = False

            ' Sets the active screen in either maintenance or view
            FnShowNonKeyFlds(False, True)

            FnEnableBtnCtls(True)

            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Get Draft Action "

    Private Sub ProcGetDraftAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnGetDraftValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = False

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Get NextPrevious Applicable to Approval, Confirm"

    Private Sub ProcGetUnauthorised()

        Dim strErrWarn As Object
        Try
            strErrWarn = FnGetUnauthorised()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = False

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = False

            ' Sets the active screen with second level product flds
            ' Regarding objects type, length, format   
            FnShowNonKeyFlds(False, False)

            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try

    End Sub


#End Region

#Region " Approval Action"

    Private Sub ProcApprovalAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnSaveValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If


            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = True

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = True

            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)

        Catch ex As Exception
            Throw
        End Try

    End Sub


#End Region

#Region " Conditional Authorization "

    Private Sub ProcRejectAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnSaveValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = True

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = True

            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Confirm Action "

    Private Sub ProcConfirmAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnSaveValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If


            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            'flag to clear key fields
            ViewState("ClrKeyFlds") = True

            'flag to clear Non key fields
            ViewState("ClrNonKeyFlds") = True

            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Execute Action "

    Private Sub ProcExecuteAction()

        Dim strErrWarn As Object

        Try
            ' This method validates the primary and non primary keys 

            strErrWarn = FnExecuteValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            HdnErrMsgTxt.Value = "-1"

            FnShowMsgPage("E", True)

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Print Action "

    Private Sub ProcPrintAction()

        Dim strErrWarn As Object

        Try
            ' This method prints out the page

            strErrWarn = FnPrintValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            Dim drURL As DataRow
            drURL = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(CStr(drURL("URL")))
            drURL = Nothing

            'assigning focus to first control
            FnFocusToFirstCtl()

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Delete Action "

    Private Sub ProcDeleteAction()

        Dim strErrWarn As Object
        Try

            strErrWarn = FnDeleteValues()

            If strErrWarn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            HdnErrMsgTxt.Value = "-1"

            FnShowMsgPage("D", True)

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


#End Region

End Class
