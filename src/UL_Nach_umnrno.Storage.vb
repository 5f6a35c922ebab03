Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.UI
Imports System.Security.Cryptography
Imports System.Math
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTSharedFunctions
Imports WELNONOFRW.FRW.TTUIFunctions
Imports System.Data
Imports System.Resources

Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try

            ViewState("FLAG") = "1"
            Dim blnCancel As Boolean = False
            Dim strMsgValue As String = HdnErrMsgvalue.Value
            If strMsgValue = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    'Do PostBack Up Processing
                    ProcBtnUp()
                    If IsChildPage Then
                        Session.Item("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim scrId As String
                    scrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session.Item(scrId & "EntColl") = Nothing
                    Session.Item(scrId & "Dsflds") = Nothing
                    Exit Sub
                End If

                If Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim IsFrmEventarr() As String = ViewState("IsFromEvent").Split("#")
                    Select Case IsFrmEventarr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = IsFrmEventarr(0)
                        Case 2
                            ViewState("IsFromEvent") = IsFrmEventarr(0)
                            SetFocus(IsFrmEventarr(1))
                    End Select
                    'This is added for Roundtrip
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            'CHECK-UP THE POPUP VALUE TO CANCEL FURTHER ACTION AND CLOSE THE POPUP
                            If strMsgValue = "N" Then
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
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If

                    'Toolbar Actions
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session.Item("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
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
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session.Item("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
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
            Dim Menudetl As New DataSet
            Dim menuRow As DataRow

            Menudetl = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If Menudetl.Tables.Count > 0 Then
                menuRow = Menudetl.Tables(0).Rows(0)
                Dim strPageQryVal As String
                Dim StrUpLink As String
                strPageQryVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(menuRow.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(menuRow.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(menuRow.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(menuRow.Item("AccessRights").Trim, "String")

                Dim strLink As String = FnChkDBNull(menuRow.Item("link").Trim, "String")
                Dim MnuType As String = FnChkDBNull(menuRow.Item("MnuType").Trim, "String")
                If MnuType = "M" Then
                    StrUpLink = strLink
                Else
                    StrUpLink = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strPageQryVal
                menuRow = Nothing
                Dim strJavascript As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrUpLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strJavascript)
            End If
        Catch
            Throw

        End Try
    End Sub


    Private Sub ProcBtnClose()
        Try
            Dim Menudetl As New DataSet
            Dim menuRow As DataRow

            Menudetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If Menudetl.Tables.Count > 0 Then
                menuRow = Menudetl.Tables(0).Rows(0)
                Dim strPageQryVal As String
                Dim StrUpLink As String
                strPageQryVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(menuRow.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(menuRow.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(menuRow.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(menuRow.Item("AccessRights").Trim, "String")

                Dim strLink As String = FnChkDBNull(menuRow.Item("link").Trim, "String")
                Dim MnuType As String = FnChkDBNull(menuRow.Item("MnuType").Trim, "String")
                If MnuType = "M" Then
                    StrUpLink = strLink
                Else
                    StrUpLink = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strPageQryVal
                menuRow = Nothing
                Dim strJavascript As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrUpLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strJavascript)
            End If
        Catch
            Throw

        End Try

    End Sub

    Private Sub AsgnEntColintoStorage()

        Try
            Dim scrId As String
            scrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(scrId & "EntColl") Is Nothing Then

                Session.Add(scrId & "EntColl", ColnEntVar)
            Else
                Session.Item(scrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw

        End Try

    End Sub

    Private Sub GetEntColFrmStorage()

        Try
            Dim scrId As String
            scrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session.Item(scrId & "EntColl") Is Nothing Then
                ColnEntVar = Session.Item(scrId & "EntColl")
            Else
                procInitEntVar()
            End If

        Catch
            Throw

        End Try

    End Sub

    '*********Start of Code added For View******
    Private Sub AsgnDsfldsintoSession()

        Try
            Dim scrId As String
            scrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(scrId & "Dsflds") Is Nothing Then
                Session.Add(scrId & "Dsflds", dsFlds)
            Else
                Session.Item(scrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub GetDsfldsFrmSession()

        Try
            Dim scrId As String
            scrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session.Item(scrId & "Dsflds") Is Nothing Then
                dsFlds = Session.Item(scrId & "Dsflds")
            End If
        Catch
            Throw

        End Try

    End Sub
    '*****End of Code Added For Views ******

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
