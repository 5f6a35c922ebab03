Imports TTDataAccess
Imports WELNONOFRW
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web


Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

#Region "Initialise The Entry Variable"
    
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Microsoft.VisualBasic.Collection      'STORES NAME OF CURRENT USER
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Microsoft.VisualBasic.Collection      'STORES JOB ROLE OF CURRENT USER 
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Microsoft.VisualBasic.Collection      'STORES LOGIN DATE
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Microsoft.VisualBasic.Collection      'STORES LOGIN TIME
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Microsoft.VisualBasic.Collection      'STORES CURRENT MENU ID
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Microsoft.VisualBasic.Collection      'STORES CURRENT SCREEN ID
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Microsoft.VisualBasic.Collection      'STORES CURRENT OPERATION TAG (SUCH AS N-NEW,U-UPDATE,V-VIEW OR D-Delete)
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Microsoft.VisualBasic.Collection      'STORES CURRENT TOOL RECORD STATUS
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Microsoft.VisualBasic.Collection      'STORES CURRENT TOOL TASK NAME (SUCH AS ADD-Entry,SAV-Save,VER-Verify or DEL-Delete)
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Microsoft.VisualBasic.Collection      'STORES LOGGED IN BRANCH
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Microsoft.VisualBasic.Collection      'STORES LOGGED IN BRANCH Name
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Microsoft.VisualBasic.Collection      'STORES LOGGED IN BUSINESS DATE
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Microsoft.VisualBasic.Collection      'STORES BRANCH CURRENCY 
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Microsoft.VisualBasic.Collection      'STORES BRANCH PRIMARY LANGUAGE
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Microsoft.VisualBasic.Collection      'STORES CURRENT TOOL DEFAULT PAGE ACCESS RIGHTS
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Microsoft.VisualBasic.Collection      'STORES LOGIN DATE TIME
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Microsoft.VisualBasic.Collection      'STORES LOGIN USER LANGUAGE
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Microsoft.VisualBasic.Collection      'STORES SESSION ID
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Microsoft.VisualBasic.Collection      'STORES PROTECTED SPL FIELD IN ENTRY SCREEN  
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Microsoft.VisualBasic.Collection      'STORES SESSIONS TO BE PASSED FROM ENTRY SCREEN
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Microsoft.VisualBasic.Collection      'STORES COMPANY NAME
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Microsoft.VisualBasic.Collection      'STORES RECORD MOFIFIED STATUS (TRUE-MODIFIED ELSE NOT MODIFIED)
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Microsoft.VisualBasic.Collection      'STORES MODIFIED BY NAME AFTER LOADING THE TOOL
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Microsoft.VisualBasic.Collection      'STORES MODIFIED DATE AFTER LOADING THE TOOL
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Routine For Back Up Tool Button"
    Private Sub ProcBtnUp()
        Dim dsGetQryStrVal As DataSet
        Dim lStrLinkUp As String
        Dim lStrLinkMenSelected As String
        Dim lStrMnuType As String
        Dim lStrScriptChk As String
        Dim lStrTmpQryStrSave As String
        Dim ex As Exception
        Try
            dsGetQryStrVal = New DataSet
            dsGetQryStrVal = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsGetQryStrVal.Tables.Count > 0 Then
                Dim drUp As DataRow = dsGetQryStrVal.Tables(0).Rows(0)
                lStrTmpQryStrSave = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUp("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("AccessRights").Trim, "String")
                lStrLinkUp = FnChkDBNull(drUp("link").Trim, "String")
                lStrMnuType = FnChkDBNull(drUp("MnuType").Trim, "String")
                If lStrMnuType = "M" Then
                    lStrLinkMenSelected = lStrLinkUp
                Else
                    lStrLinkMenSelected = lStrLinkUp & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = lStrTmpQryStrSave
                drUp = Nothing
                lStrScriptChk = "<SCRIPT language='javascript'>FnLinkUp('" & lStrLinkMenSelected & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", lStrScriptChk)
            End If
        Catch ex
            Throw
        End Try
       
    End Sub
#End Region

#Region "Routine For Close Tool Button"
    Private Sub ProcBtnClose()
        Dim dsGetQryStrVal As DataSet
        Dim lStrLinkUp As String
        Dim lStrLinkMenSelected As String
        Dim lStrMnuType As String
        Dim lStrScriptChk As String
        Dim lStrTmpQryStrSave As String
        Dim ex As Exception
        Try
            dsGetQryStrVal = New DataSet
            dsGetQryStrVal = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsGetQryStrVal.Tables.Count > 0 Then
                Dim drUp As DataRow = dsGetQryStrVal.Tables(0).Rows(0)
                lStrTmpQryStrSave = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUp("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("AccessRights").Trim, "String")
                lStrLinkUp = FnChkDBNull(drUp("link").Trim, "String")
                lStrMnuType = FnChkDBNull(drUp("MnuType").Trim, "String")
                If lStrMnuType = "M" Then
                    lStrLinkMenSelected = lStrLinkUp
                Else
                    lStrLinkMenSelected = lStrLinkUp & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = lStrTmpQryStrSave
                drUp = Nothing
                lStrScriptChk = "<SCRIPT language='javascript'>FnLinkUp('" & lStrLinkMenSelected & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", lStrScriptChk)
            End If
        Catch ex
            Throw
        End Try
       
    End Sub
#End Region

#Region "Local Procedure To Load The Entry Variable To Store"
    Private Sub AsgnEntColintoStorage()
        Dim lStrTempScrId As String
        Try
            lStrTempScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(lStrTempScrId & "EntColl") Is Nothing Then
                Session.Add(lStrTempScrId & "EntColl", ColnEntVar)
            Else
                Session(lStrTempScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Local Procedure To Get The Entry Variable From Storage"
    Private Sub GetEntColFrmStorage()
        Dim lStrTempScrId As String
        Try
            lStrTempScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(lStrTempScrId & "EntColl") Is Nothing Then
                ColnEntVar = Session(lStrTempScrId & "EntColl")
            Else
                Call procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Local Procedure To Load The Dsflds to Storage"
    Private Sub AsgnDsfldsintoSession()
        Dim lStrTempScrId As String
        Try
            lStrTempScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(lStrTempScrId & "Dsflds") Is Nothing Then
                Session.Add(lStrTempScrId & "Dsflds", dsFlds)
            Else
                Session(lStrTempScrId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Local Procedure To Get The dsFlds From Session"
    Private Sub GetDsfldsFrmSession()
        Dim lStrTempScrId As String
        Try
            lStrTempScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(lStrTempScrId & "Dsflds") Is Nothing Then
                dsFlds = Session(lStrTempScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Refresh The Session Values "
    Private Sub ProcRefreshSessions()
        Try
            'Check whether the user has selcted the another browser language Thru Tool User Preference , if so dynamically load the messages in that language                                
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                'this pgm will get executed first time after the successfull login, so user preference lang wud not be set and default login branch lang will be passed
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            Call FnRecModifyStatus(False)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Assign entval to Controls "
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)            
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Process Draft Function Call "
    Private Sub ProcDraftAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnSaveValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("F", True)                
            End If
        Catch ex As Exception            
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Get History Function Call "
    Private Sub ProcGetHistoryAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnGetHistoryValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(False, True)
                Call FnEnableBtnCtls(True)
                Call SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Get Draft Function Call "
    Private Sub ProcGetDraftAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnGetDraftValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(True, True)
                Call FnEnableBtnCtls(True)                
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Get UnAuthorised Record Function Call "
    Private Sub ProcGetUnauthorised()
        Dim lObjErr As Object
        Try
            lObjErr = FnGetUnauthorised()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(False, False)
                Call FnEnableKeyCtls(False)
                Call FnEnableSubKeyCtls(False)
                Call FnEnableBtnCtls(True)
                Call SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Process Approval Function Call "
    Private Sub ProcApprovalAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnSaveValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else                
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("AP", True)              
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Process Reject Function Call "
    Private Sub ProcRejectAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnSaveValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Process Confirm Function Call "
    Private Sub ProcConfirmAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnSaveValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Process Execute Function Call "
    Private Sub ProcExecuteAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnExecuteValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else                
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("E", True)                
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Sub Routine to Process Print Action"
    Private Sub ProcPrintAction()
        Dim drTBLCONTROLDEF As DataRow
        Dim lStrReportName As String
        Dim lObjErr As Object
        Try
            lObjErr = FnPrintValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else                
                drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                lStrReportName = drTBLCONTROLDEF("URL")                
                Call ProcGenerateRpt(lStrReportName)
                drTBLCONTROLDEF = Nothing               
                Call FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Function To Process Delete Function Call "
    Private Sub ProcDeleteAction()
        Dim lObjErr As Object
        Try
            lObjErr = FnDeleteValues()
            If lObjErr <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else                
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

End Class
