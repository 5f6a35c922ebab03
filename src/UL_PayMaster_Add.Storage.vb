Imports System.Web
Imports TTSerialization
Imports TTUserProfile
Imports TTActivityMgr
Imports System.Xml
Imports OM_CustInfo
Imports System.Security.Cryptography
Imports System.Array
Imports System.globalization
Imports WELNONO.clsUserObj
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_PayMaster_Add
    Inherits System.Web.UI.Page

#Region "Local Functions"

#Region "Regular Methods"

#Region "Process of Button Department"

#Region "btnHdnErrMsg_ServerClick"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnCancel As Boolean
        Dim strErrVal As String
        Dim strScrId As String
        Dim arrEvent() As String
        Try
            blnCancel = False
            strErrVal = HdnErrMsgvalue.Value

            If strErrVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strScrId + "EntColl") = Nothing
                    Session(strScrId + "Dsflds") = Nothing
                    Exit Sub
                End If

                If Not IsNothing(ViewState("IsFromEvent")) Then
                    arrEvent = ViewState("IsFromEvent").Split("#")
                    Select Case arrEvent.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = arrEvent(0)
                        Case 2
                            ViewState("IsFromEvent") = arrEvent(0)
                            SetFocus(arrEvent(1))
                    End Select
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strErrVal = "N" Then
                                blnCancel = True
                            Else
                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    If blnCancel Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    Else
                        If StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                            ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                            FnToolbarActions(ViewState("PreTBAction"), True)
                        End If
                    End If

                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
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
#End Region

#Region "Page_Unload"
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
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

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
#End Region

#Region "Init and Assign Collection Entity Variables"

    Private Sub procInitEntVar()
        Try

            ReDim ColnEntVar(23)

            'For the UserId
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'For the Job Role
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'For the User Log Date
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'For the User Log Time
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'For the MenuID
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'For the ScreenID
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'For the Operations Tag
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'For the Record Status
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            'For the Task Name
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            'For the BranchID
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            'For the Branch Name
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            'For the Business Date
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            'For the Branch Currency ID
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            'For the Language ID
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            'For the AccessRights
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            'For the Current Data Time
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            'For the User Browser Language
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            'For the UniqueID
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID(), "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            'For the Om Spl Value
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            'For the Om Session Value
            'InnerText will have the value
            'NAME will be have the name of the field in the database
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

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

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Datagrid Up"
    Private Sub ProcBtnUp()
        Try
            Dim dsGMDet As DataSet = New DataSet
            Dim DrGm As DataRow
            Dim strLinkUrl As String
            Dim strScript As String
            Dim strParafrmHid As String

            dsGMDet = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), _
                                               FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsGMDet.Tables.Count > 0 Then
                DrGm = dsGMDet.Tables(0).Rows(0)
                strParafrmHid = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrGm("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrGm("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrGm("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrGm("AccessRights").Trim, "String")
                Dim strLink As String = FnChkDBNull(DrGm("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(DrGm("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strParafrmHid
                DrGm = Nothing

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Close Menu"
    Private Sub ProcBtnClose()
        Try
            Dim dsGMDet As DataSet = New DataSet
            Dim DrGm As DataRow
            Dim strLinkUrl As String
            Dim strScript As String
            Dim strParafrmHid As String

            dsGMDet = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), _
                                               FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsGMDet.Tables.Count > 0 Then
                DrGm = dsGMDet.Tables(0).Rows(0)
                strParafrmHid = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrGm("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrGm("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrGm("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrGm("AccessRights").Trim, "String")
                Dim strLink As String = FnChkDBNull(DrGm("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(DrGm("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strParafrmHid
                DrGm = Nothing

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region "Assign Avg Col Entity Variables into StorageVariables"

    Private Sub AsgnEntColintoStorage()

        Try
            Dim strScrId As String

            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub GetEntColFrmStorage()

        Try
            Dim strScrId As String

            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strScrId + "EntColl") Is Nothing Then
                ColnEntVar = Session(strScrId + "EntColl")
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

            If Session(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub GetDsfldsFrmSession()

        Try
            Dim strScrId As String

            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strScrId + "Dsflds") Is Nothing Then
                dsFlds = Session(strScrId + "Dsflds")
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
            ' Must not be column specific
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = CStr(Now.Date)
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")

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

#End Region

#End Region

End Class
