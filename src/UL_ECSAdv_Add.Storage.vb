Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

Imports System.Web.Mail
Imports System.Exception

Imports TTDataAccess
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.ConfigParams
Imports WELNONOFRW.EnterQuery
Imports TTDateWeb


Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Web.Services



Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Me.ViewState("FLAG") = "1" ''''''''Added During ErrorHandling 

            Dim strOptionValue As String
            Dim blnCancelBtn As Boolean = False

            strOptionValue = HdnErrMsgvalue.Value

            If (strOptionValue = "Y" And (FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True)) Then
                blnAllowOverride = True

                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                ''Overriding Off
                HdnErrMsgvalue.Value = ""

            Else
                If (Me.ViewState("IsFromPostBack") = "True") Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If

                    Me.ViewState("IsFromPostBack") = "False"
                    Dim StrTrueScrID As String
                    StrTrueScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrTrueScrID + "EntColl") = Nothing
                    Session(StrTrueScrID + "Dsflds") = Nothing
                    Exit Sub

                ElseIf (Not IsNothing(Me.ViewState("IsFromEvent"))) Then

                    Dim temp1() As String = Me.ViewState("IsFromEvent").Split("#")
                    Select Case (temp1.Length)
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = temp1(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = temp1(0)
                            SetFocus(temp1(1))
                    End Select
                End If

                If (Me.ViewState("IsFromEvent") <> "True") Then
                    If (ToolTxt.Value = "C") Then
                        If (FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) = True) Then

                            If (strOptionValue = "N") Then
                                blnCancelBtn = True
                            ElseIf (blnHasChildPage) Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    If blnCancelBtn Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If

                    '' Changes For evOprn Tag change
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex) : Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing : objErr = Nothing : objTdll = Nothing : objUIFunctions = Nothing
            StrSeperator = Nothing : strlang = Nothing : dsXML = Nothing : StrErrMsg = Nothing : blnAllowOverride = False : StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing : StrDetXmlSchema = Nothing
            dsFlds = Nothing : objAudTrl = Nothing : objSecurity = Nothing : ObjWELNONO = Nothing
            objXmlMsg = Nothing : ObjOmMgr = Nothing
            ColnEntVar = Nothing

            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex) : Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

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

    Private Sub ProcBtnUp()

        Try
            Dim objDs As New DataSet
            objDs = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                             FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            '' Database execution for Closing Menu in Log Table
            Dim objDsMaster As DataRow
            If objDs.Tables.Count > 0 Then
                objDsMaster = objDs.Tables(0).Rows(0)
                Dim strTemp As String
                Dim HrefPathUp As String

                Dim MnuTyp As String
                Dim strScript As String
                Dim strLink As String

                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objDsMaster("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDsMaster("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDsMaster("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDsMaster("AccessRights").Trim, "String")

                strLink = FnChkDBNull(objDsMaster("link").Trim, "String")
                MnuTyp = FnChkDBNull(objDsMaster("MnuType").Trim, "String")
                If MnuTyp = "M" Then
                    HrefPathUp = strLink
                Else
                    HrefPathUp = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTemp
                objDsMaster = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & HrefPathUp & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()

        Try
            Dim objDs As New DataSet
            objDs = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            '' Database execution for Closing Menu in Log Table
            Dim objDsMaster As DataRow
            If objDs.Tables.Count > 0 Then
                objDsMaster = objDs.Tables(0).Rows(0)
                Dim strTemp As String
                Dim HrefPathUp As String

                Dim MnuTyp As String
                Dim strScript As String
                Dim strLink As String

                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objDsMaster("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDsMaster("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDsMaster("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDsMaster("AccessRights").Trim, "String")

                strLink = FnChkDBNull(objDsMaster("link").Trim, "String")

                MnuTyp = FnChkDBNull(objDsMaster("MnuType").Trim, "String")
                If MnuTyp = "M" Then
                    HrefPathUp = strLink
                Else
                    HrefPathUp = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTemp
                objDsMaster = Nothing

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & HrefPathUp & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrTrueScrID As String
            StrTrueScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrTrueScrID & "EntColl") Is Nothing Then
                Session.Add(StrTrueScrID & "EntColl", ColnEntVar)
            Else
                Session(StrTrueScrID & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim StrTrueScrID As String
            StrTrueScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrTrueScrID & "EntColl") Is Nothing) Then
                ColnEntVar = Session(StrTrueScrID & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrTrueScrID As String
            StrTrueScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(StrTrueScrID & "Dsflds") Is Nothing) Then
                Session.Add(StrTrueScrID & "Dsflds", dsFlds)
            Else
                Session(StrTrueScrID & "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrTrueScrID As String
            StrTrueScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrTrueScrID & "Dsflds") Is Nothing) Then
                dsFlds = Session(StrTrueScrID & "Dsflds")
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            If (IsNothing(Session("evUsrBrwLang"))) Then
                strlang = Session("evBrDefLangId")
            Else
                strlang = Session("evUsrBrwLang")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")

            sbDatePnl.InnerText = Now.Date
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

End Class
