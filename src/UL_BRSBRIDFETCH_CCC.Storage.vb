Imports System.Data
Imports System.Web
Imports System.Security.Principal
Imports System.Web.Security
Imports System.String
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim ArrPgAct As String()
            Dim strredirecturl, strScrId As String
            Dim blnHasDetPage As Boolean = False
            ViewState("FLAG") = "1"
            If HdnErrMsgvalue.Value = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction").ToString, False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing
                    Exit Sub
                End If
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ArrPgAct = ViewState("IsFromEvent").Split("#")
                    Select Case ArrPgAct.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = ArrPgAct(0)
                        Case 2
                            ViewState("IsFromEvent") = ArrPgAct(0)
                            SetFocus(ArrPgAct(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" AndAlso FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If HdnErrMsgvalue.Value = "N" Then
                            blnHasDetPage = True
                        Else
                            If blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnHasDetPage = True Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction").ToString, False)
                        FnToolbarActions(ViewState("PreTBAction").ToString, True)
                    End If
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction").ToString, False)
                    ToolTxt.Value = ViewState("PreTBAction").ToString
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
            blnAllowOverride = False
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
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar()
        Try

            ReDim ColnEntVar(23)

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

            'Declaration of Branch related Environment Variables.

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

            'Declaration of Temenos related Environment Variables. 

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


        Catch ex As Exception
            Throw
        End Try


    End Sub
    Private Sub ProcBtnUp()
        Dim dsTemp As New DataSet
        Dim drTemp As DataRow
        Dim strScript, strLink As String
        Dim strLinkUrl As String
        Dim strMnuType As String
        Dim strHdnPageQryStrVal As String
        Try
            dsTemp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTemp.Tables.Count > 0 Then
                drTemp = dsTemp.Tables(0).Rows(0)
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTemp.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp.Item("AccessRights").Trim, "String")

                strLink = FnChkDBNull(drTemp.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(drTemp.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drTemp = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim dsTemp As New DataSet
        Dim drTemp As DataRow
        Dim strScript, strLink As String
        Dim strLinkUrl As String
        Dim strMnuType As String
        Dim strHdnPageQryStrVal As String
        Try
            dsTemp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTemp.Tables.Count > 0 Then
                drTemp = dsTemp.Tables(0).Rows(0)
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTemp.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp.Item("AccessRights").Trim, "String")

                strLink = FnChkDBNull(drTemp.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(drTemp.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drTemp = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    'This function will assgin the Entity Columns table into Session object
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function will get the entity columns stored in the session object if existed, else it will call the 
    '	functions which will set default values for the entity columns

    Private Sub GetEntColFrmStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId + "EntColl") Is Nothing) Then
                ColnEntVar = Session(strScrId + "EntColl")
            Else
                procInitEntVar()

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function will asgin the dataset into Session object
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function will get the dataset stored in the session object if existed
    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId + "Dsflds") Is Nothing) Then
                dsFlds = Session(strScrId + "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Refreshes the Session Dependent Variables
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = CStr(Now.Date)
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function will asgin the Environment Variables values into Hidden fields in Aspx page.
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


End Class
