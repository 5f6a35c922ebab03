#Region " Imports "
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW
#End Region

Partial Public Class UL_LFC_Add

    Inherits System.Web.UI.Page
    'Class Name :UL_LFC_Add
    '-------------------------------
#Region "Generated Code by NG----Do not Modify this code"
#End Region

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        '----------------------------------------------
        'This Sub Procedure will be executed at server side
        'after the Hidden Button event is executed by the
        'user after displaying an error message
        'This will perform the action which user specified 
        'to the error message
        '----------------------------------------------
        Try
            Dim blnRefresh As Boolean
            Dim strStatus As String

            blnRefresh = False
            strStatus = HdnErrMsgvalue.Value
            If strStatus = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                    ViewState("IsFromPostBack") = "False"
                    Dim StrTempScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrTempScrId + "EntColl") = Nothing
                    Session(StrTempScrId + "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim StrSplitDt() As String
                    StrSplitDt = ViewState("IsFromEvent").Split("#")
                    Select Case StrSplitDt.Length
                        Case 0 : ViewState("IsFromEvent") = "False"
                        Case 1 : ViewState("IsFromEvent") = StrSplitDt(0)
                        Case 2 : ViewState("IsFromEvent") = StrSplitDt(0)
                            SetFocus(StrSplitDt(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) = True Then
                            If strStatus = "N" Then
                                blnRefresh = True
                            Else
                                If blnHasChildPage = True Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnRefresh = True Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V" And ViewState("PreTBAction") = "V") Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        '-- This will be used to clear all the variables and object created in this form.
        Try
            'Clear Type Variables
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection					'User ID
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection					'Job Role
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection					'Log Date 
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection					'Log Time
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection					'Module ID
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection					'Screen ID
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection					'Operation Tag
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection	 				'decide whether auth,record locked or alive
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection					'Task name
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection					'Branch ID
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection					'Branch Name
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection					'Business date
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection					'Branch Currency ID
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection					'Branch Default Language ID
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection					'Access Rights
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection					'SystemDate
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection					'User Browser Language ID
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection					'GenUniqueID
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection					'Spl Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection					'SessionCollection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            ColnEntVar(20) = New Collection					'CompanyName
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            ColnEntVar(21) = New Collection					'evRecModifiedStatus
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            ColnEntVar(22) = New Collection					'evModifiedBy
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            ColnEntVar(23) = New Collection					'evModifiedDate
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcBtnUp()
        Try
            Dim DsUp As New DataSet
            DsUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsUp.Tables.Count > 0 Then
                Dim DrUp As DataRow = DsUp.Tables(0).Rows(0)
                Dim RtnStr As String
                Dim StrTmp As String
                Dim StrMenuTyp As String
                Dim StrJavaWin As String
                Dim StrHidVal As String = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrUp("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrUp("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrUp("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrUp("AccessRights").Trim, "String")
                StrTmp = FnChkDBNull(DrUp("link").Trim, "String")
                StrMenuTyp = FnChkDBNull(DrUp("MnuType").Trim, "String")
                If StrMenuTyp = "M" Then
                    StrJavaWin = StrTmp
                Else
                    StrJavaWin = StrTmp + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + _
                                                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrHidVal
                DrUp = Nothing
                RtnStr = "<" + "SCRIPT language='javascript'>FnLinkUp('" + StrJavaWin + "')" + "<" + "/SCRIPT>"
                RegisterStartupScript("UpMenu", RtnStr)
            End If
        Catch exp As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Try
            Dim DsClose As New DataSet
            DsClose = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsClose.Tables.Count > 0 Then
                Dim DrClose As DataRow = DsClose.Tables(0).Rows(0)
                Dim RtnStr As String
                Dim StrTmp As String
                Dim StrMenuTyp As String
                Dim StrJavaWin As String
                Dim StrHidVal As String = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrClose("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrClose("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrClose("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrClose("AccessRights").Trim, "String")
                StrTmp = FnChkDBNull(DrClose("link").Trim, "String")
                StrMenuTyp = FnChkDBNull(DrClose("MnuType").Trim, "String")
                If StrMenuTyp = "M" Then
                    StrJavaWin = StrTmp
                Else
                    StrJavaWin = StrTmp + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + _
                                                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrHidVal
                DrClose = Nothing
                RtnStr = "<" + "SCRIPT language='javascript'>FnLinkUp('" + StrJavaWin + "')" + "<" + "/SCRIPT>"
                RegisterStartupScript("CloseMenu", RtnStr)
            End If
        Catch exp As Exception
            Throw
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "EntColl") Is Nothing Then
                Session.Add(StrScrId + "EntColl", ColnEntVar)
            Else
                Session(StrScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId + "EntColl") Is Nothing Then
                ColnEntVar = Session(StrScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "Dsflds") Is Nothing Then
                Session.Add(StrScrId + "Dsflds", dsFlds)
            Else
                Session(StrScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId + "Dsflds") Is Nothing Then
                dsFlds = Session(StrScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                'Defining Language at the runtime
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub
End Class
