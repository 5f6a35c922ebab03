Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web.Security
Imports System.Web.SessionState
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Web
Imports System.Data
Imports WELNONOFRW
Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page

#Region "Events"
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            Call ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch Ex As Exception
            'Exception Manager
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            'REDIRECT TO ERRORPAGE
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            Call ProcBtnClose()
        Catch Ex As Exception
            'Exception Manager
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            'REDIRECT TO ERRORPAGE
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            Call FnGetIt()
        Catch Ex As Exception
            'Exception Manager
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            'REDIRECT TO ERRORPAGE
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strTemp, arrTemp() As String
            strTemp = Me.HdnErrMsgvalue.Value
            If strTemp = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(Me.ToolTxt.Value.Trim, True)
                Me.HdnErrMsgvalue.Value = ""
            Else
                If Me.ViewState("IsFromPostBack") = "True" Then
                    Call ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    Me.ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    arrTemp = Me.ViewState("IsFromEvent").Split("#")
                    Select Case arrTemp.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = arrTemp(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = arrTemp(0)
                            SetFocus(arrTemp(1))
                    End Select
                End If
                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    Call FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    Me.ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch Ex As Exception
            'Exception Manager
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            'REDIRECT TO ERRORPAGE
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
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

        Catch Ex As Exception
            'Exception Manager
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            'REDIRECT TO ERRORPAGE
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Procedures"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23) 'WHEN U ADD A CONTROL INCREMENT THIS NO
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            Throw
        Finally
        End Try

    End Sub

    Private Sub ProcBtnUp()
        Dim drwMnuRow As DataRow
        Dim strLink As String
        Dim dstPth As New DataSet
        Dim strLinkUrl As String
        Dim strScript As String
        Dim TempStr As String
        Dim strMnuType As String
        Try
            dstPth = ObjOmMgr.FnGetUpMenuDetl(CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dstPth.Tables.Count > 0 Then
                drwMnuRow = dstPth.Tables(0).Rows(0)
                TempStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drwMnuRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwMnuRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwMnuRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwMnuRow("AccessRights").Trim, "String")
                strLink = FnChkDBNull(drwMnuRow("link").Trim, "String")
                strMnuType = FnChkDBNull(drwMnuRow("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = TempStr
                drwMnuRow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim drwMnuRow As DataRow
        Dim strLink As String
        Dim dstPth As New DataSet
        Dim strLinkUrl As String
        Dim strScript As String
        Dim TempStr As String
        Dim strMnuType As String

        Try
            dstPth = ObjOmMgr.FnGetTopMenuDetl(CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dstPth.Tables.Count > 0 Then
                drwMnuRow = dstPth.Tables(0).Rows(0)
                TempStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drwMnuRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwMnuRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwMnuRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwMnuRow("AccessRights").Trim, "String")
                strLink = FnChkDBNull(drwMnuRow("link").Trim, "String")
                strMnuType = FnChkDBNull(drwMnuRow("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = TempStr
                drwMnuRow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strEntColKey As String
            strEntColKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strEntColKey + "EntColl") Is Nothing Then
                Session.Add(strEntColKey + "EntColl", ColnEntVar)
            Else
                Session(strEntColKey + "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strEntColKey As String
            strEntColKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strEntColKey + "EntColl") Is Nothing Then
                ColnEntVar = Session(strEntColKey + "EntColl")
            Else
                procInitEntVar()
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strDsfldsColKey As String
            strDsfldsColKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strDsfldsColKey + "Dsflds") Is Nothing Then
                Session.Add(strDsfldsColKey + "Dsflds", dsFlds)
            Else
                Session(strDsfldsColKey + "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strDsfldsColKey As String
            strDsfldsColKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strDsfldsColKey + "Dsflds") Is Nothing Then
                dsFlds = Session(strDsfldsColKey + "Dsflds")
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
#End Region
End Class
