#Region " Imports "

Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports TTSharedComponent
Imports TTCms

#End Region

Partial Public Class UL_Servtax_mst_Add : Inherits System.Web.UI.Page


#Region "Variable Declaration"

    'Layer 0

    'Layer 1

#End Region

#Region " Page Property "

#Region " Control Property "


#End Region


#Region " Procedure for Page Entry Variable  Initialization "

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region


#End Region


#Region " Link Button Click"

    ''' <summary>
    ''' Sub Rotuine for link up the menu 
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsUpMenu As DataSet
        Dim strLinkPath As String
        Dim strLinkQryPathTrg As String
        Dim strMnuType As String
        Dim strHdnValue As String
        Dim strScript As String

        Try
            dsUpMenu = New DataSet
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                With dsUpMenu.Tables(0).Rows(0)

                    strHdnValue = HdnPageQryStrVal.Value
                    'link 
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    'scr
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    'scr path
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    'acr
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")


                    strLinkPath = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")

                    If strMnuType = "M" Then
                        strLinkQryPathTrg = strLinkPath
                    Else
                        strLinkQryPathTrg = strLinkPath + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If

                    HdnPageQryStrVal.Value = strHdnValue

                End With

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkQryPathTrg + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sub Rotuine for link up the Close menu 
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsCloseMenu As DataSet
        Dim strLinkPath As String
        Dim strLinkQryPathTrg As String
        Dim strMnuType As String
        Dim strHdnValue As String
        Dim strScript As String

        Try
            dsCloseMenu = New DataSet
            dsCloseMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsCloseMenu.Tables.Count > 0 Then
                With dsCloseMenu.Tables(0).Rows(0)

                    strHdnValue = HdnPageQryStrVal.Value
                    'link 
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    'scr
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    'scr path
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    'acr
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")


                    strLinkPath = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")

                    If strMnuType = "M" Then
                        strLinkQryPathTrg = strLinkPath
                    Else
                        strLinkQryPathTrg = strLinkPath + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If

                    HdnPageQryStrVal.Value = strHdnValue

                End With

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkQryPathTrg + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Page/User defined functions "

#Region "Procedure for Page Entry Level Variable into the Page Load "

    ''' <summary>
    ''' Assign ColnEntVar to the session "EntColl"
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Assigning Page Entry variable values from session when Postback happen
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Assign Dataset for Control FieldName Mapping to the session "Dsflds"
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Assigning  dsflds from session when Postback happen.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Procedure for refresh the values on postback (Each Roundtrip to the server)"

    ''' <summary>
    ''' Refresh Global Sessions.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Date.Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


#Region "Procedure assign values for Generic Menu Control"

    ''' <summary>
    ''' This Procedure set the values for generic variable while page load
    ''' </summary>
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


#Region " Button : Draft "

    ''' <summary>
    ''' This Sub Rotuine is callable do the draft action. 
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim strReturn As Object
        Try
            strReturn = FnSaveValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Button : Get History  "

    ''' <summary>
    ''' This Sub Rotuine is callable Invoke the latest history of the corresponding key value. 
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim strReturn As Object
        Try
            strReturn = FnGetHistoryValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " Button : Get Draft  "

    ''' <summary>
    ''' This Sub Rotuine is callable to get the drafted value of the corresponding key value. 
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim strReturn As Object
        Try
            strReturn = FnGetDraftValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " Button : Get UnAuthorised"

    ''' <summary>
    ''' This Sub Rotuine is callable to get the corresponding key value's own unauthorized record. 
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim strReturn As Object
        Try
            strReturn = FnGetUnauthorised()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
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

#End Region

#Region " Button : Approval "

    ''' <summary>
    ''' This Sub Rotuine is callable do the approve action. 
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim strReturn As Object
        Try
            strReturn = FnSaveValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Button : Reject "

    ''' <summary>
    ''' This Sub Rotuine is callable do the Reject action. 
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim strReturn As Object
        Try
            strReturn = FnSaveValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Button : Confirm"

    ''' <summary>
    ''' This Sub Rotuine is callable do the confirm action. 
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim strReturn As Object
        Try
            strReturn = FnSaveValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Button : Execute "

    ''' <summary>
    ''' This Sub Rotuine is callable do the (Query,Report,Delete,Post) the action. 
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim strReturn As Object

        Try
            strReturn = FnExecuteValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " Button : Print"

    ''' <summary>
    ''' This sub to display the data to the report.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim strReturn As Object

        Try
            strReturn = FnPrintValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(.Item("URL"))
                End With
                FnFocusToFirstCtl()
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " Button : Delete "

    ''' <summary>
    ''' This Sub Rotuine is callable do the delete action. 
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim strReturn As Object
        Try
            strReturn = FnDeleteValues()
            If strReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#End Region


End Class
