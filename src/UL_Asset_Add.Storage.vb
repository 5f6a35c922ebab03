#Region "IMPORT NAMESPACES"
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Script.Serialization
Imports System.XML.XPath
Imports System.Web.Mail

Imports System.Security.Cryptography
Imports System.Web.Services
Imports System.Web.Script.Services

Imports System.Configuration
Imports System.Data.SqlClient

Imports OM_CustInfo.CustInfoOM
Imports DAL_CustInfo.CustInfoCRUD
Imports OM_CustInfo.SequenceNumberRuleOM
Imports DAL_CustInfo.SequenceNumberRuleCRUD


Imports TTDateWeb.TTDateRTWeb

Imports System.Security.Cryptography.X509Certificates


#End Region
Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page


#Region " Button Event Handlers "

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnCancelFlag As Boolean = False
            Dim StrErr As String = HdnErrMsgvalue.Value

            If StrErr = "Y" And FnIsMsgTypeExist(ViewState.Item("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"
                Dim strCurKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strCurKey & "EntColl") = Nothing
                Session(strCurKey & "Dsflds") = Nothing
                Exit Sub
            Else
                If Not IsNothing(ViewState.Item("IsFromEvent")) Then
                    Dim StrArr() As String = ViewState.Item("IsFromEvent").Split("#")
                    Select Case StrArr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrArr(0)
                        Case 2
                            ViewState("IsFromEvent") = StrArr(0)
                            SetFocus(StrArr(1))
                    End Select
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState.Item("StrRtnErrMsg"), UCase("Process")) Then
                            If StrErr = "N" Then
                                blnCancelFlag = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnCancelFlag Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState.Item("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                        FnToolbarActions(ViewState.Item("PreTBAction"), True)
                    End If
                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                    ToolTxt.Value = ViewState.Item("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            'Store the Error in Session Object
            Session("TTErrMsg") = CType(WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex), String)
            'Redirect the error page
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


#Region " Unload Event "

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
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
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            'Store the Error in Session Object
            Session("TTErrMsg") = CType(WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex), String)
            'Redirect the error page
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


#Region " Private Sub procInitEntVar "

    Private Sub procInitEntVar()
        Try


            '1-User 
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            '2-UserRole 
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            '3-Log Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            '4-Log Time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            '5-Menu ID
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            '6-Screen ID
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            '7-Option ID
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            '8-Record Status
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            '9-Task Name
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            '10- evBrId
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            '11- evBrName
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            '12- evBusnsDt
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            '13- evBrCyId
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            '14- evBrDefLangId
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            '15- evAccessRights
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            '16- evDateTime
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            '17-User Selected Language 
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            '18-Generate Entity Unique Id
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            '-- Om Special Value 
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            '-- Om Session Value 
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            '-- evCmpName
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            '-- evRecModifiedStatus
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            '-- evModifiedBy
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            '-- evModifiedDate
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Private Sub ProcBtnUp "
    Private Sub ProcBtnUp()
        Try
            Dim dsUpMenu As New DataSet
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If (dsUpMenu.Tables.Count > 0) Then
                Dim drUpMenu As DataRow
                drUpMenu = dsUpMenu.Tables(0).Rows(0)
                Dim strTempQryStr As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUpMenu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu.Item("AccessRights").Trim, "String")
                Dim menulink As String = FnChkDBNull(drUpMenu.Item("link").Trim, "String")
                Dim Menutype As String = FnChkDBNull(drUpMenu.Item("MnuType").Trim, "String")
                Dim StrtarPath As String
                If Menutype = "M" Then
                    StrtarPath = menulink
                Else
                    StrtarPath = menulink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTempQryStr
                drUpMenu = Nothing
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('" + StrtarPath + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Private Sub ProcBtnClose "
    Private Sub ProcBtnClose()
        Dim dsTopMenu As DataSet
        Try
            dsTopMenu = New DataSet
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If (dsTopMenu.Tables.Count > 0) Then
                Dim drTopMenu As DataRow
                drTopMenu = dsTopMenu.Tables(0).Rows(0)
                Dim strTempQryStr As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTopMenu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("AccessRights").Trim, "String")
                Dim menulink As String = FnChkDBNull(drTopMenu.Item("link").Trim, "String")
                Dim Menutype As String = FnChkDBNull(drTopMenu.Item("MnuType").Trim, "String")
                Dim StrtarPath As String
                If Menutype = "M" Then
                    StrtarPath = menulink
                Else
                    StrtarPath = menulink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTempQryStr
                drTopMenu = Nothing
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('" + StrtarPath + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Private Sub AsgnEntColintoStorage "

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strCurKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strCurKey & "EntColl") Is Nothing Then
                Session.Add(strCurKey & "EntColl", ColnEntVar)
            Else
                Session(strCurKey & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Private Sub GetEntColFrmStorage "

    Private Sub GetEntColFrmStorage()
        Try
            Dim strCurKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strCurKey & "EntColl") Is Nothing Then
                ColnEntVar = Session(strCurKey & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Private Sub AsgnDsfldsintoSession "

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strCurKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strCurKey & "Dsflds") Is Nothing Then
                Session.Add(strCurKey & "Dsflds", dsFlds)
            Else
                Session(strCurKey & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Private Sub GetDsfldsFrmSession "

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strCurKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strCurKey & "Dsflds") Is Nothing Then
                dsFlds = Session(strCurKey & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region
#Region " Private Sub ProcRefreshSessions "
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session.Item("evUsrBrwLang")) Then
                strlang = Session.Item("evUsrBrwLang")
            Else
                strlang = Session.Item("evBrDefLangId")
            End If
            tdBusDt.InnerText = CStr(Session.Item("evBusnsDt"))
            sbDatePnl.InnerText = CStr(Now.Date)
            'If the record is in Add or modify mode then it will setting the lable text as false
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Private Sub ProcAsgnEntValues "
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
