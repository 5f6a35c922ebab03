Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Data.SqlClient
Imports OMSessionConst
Imports OMLanguageConst
Imports WELNONOFRW.FRW.TransTrac

Imports System.Web.Security

Partial Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            'Code to display Premier Warnings / Cross Sell Messages...

            Dim blnCancel As Boolean
            Dim StrChkErrMsg As String
            Dim IsFrmEventarr() As String


            blnCancel = False
            StrChkErrMsg = HdnErrMsgvalue.Value

            If StrChkErrMsg = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True

                'call row color changing function
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                'Call procedure to change state of toolbar
                FnToolbarActions(Me.ToolTxt.Value.Trim, True)

                ' Finally we set the HdnErrMsgvalue.value to a blank
                HdnErrMsgvalue.Value = ""
                Exit Sub

            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()

                If IsChildPage Then Session("BtnTriggered") = "BtnUp"

                ViewState("IsFromPostBack") = "False"

                Dim HidScreen As String
                HidScreen = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(HidScreen & "EntColl") = Nothing
                Session(HidScreen & "Dsflds") = Nothing
                Exit Sub

            ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                IsFrmEventarr = ViewState("IsFromEvent").Split("#")
                Select Case IsFrmEventarr.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = IsFrmEventarr(0)
                    Case 2
                        ViewState("IsFromEvent") = IsFrmEventarr(0)
                        SetFocus(IsFrmEventarr(1))
                End Select
            End If


            If ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then 'Code modified for Premier Warning / Cross sell message validations-if toolbar is New,instead of calling fnretrieve from ds call the process procedure to carry forward values.
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then

                        If StrChkErrMsg = "N" Then
                            blnCancel = True
                        Else
                            If blnHasChildPage Then ' If page is opened as a child page of another page(say search page)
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
                ElseIf (StrScrType = "V" And ViewState("PreTBAction") = "V") Then
                    ViewState("PreTBAction") = "Z"

                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                    'Call procedure to change state of toolbar as in view mode
                    FnToolbarActions(ViewState("PreTBAction"), True)
                End If
                ' This flag has been set to false Since from the User or Toolbar Events we are not going to call Change the value

                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")

                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                ViewState("IsFromEvent") = "False"
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)

            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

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
            'Code Added for Entity Variables

            ColnEntVar = Nothing
            objOMan = Nothing
            'End Code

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


#Region "Entity Variables code"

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
#End Region


    Private Sub ProcBtnUp()
        Try
            Dim ObjMenuDs As New DataSet
            Dim LnkStr As String
            Dim strFullLink As String
            Dim MenuType As String
            Dim scrpt As String
            Dim strPreQueryStrings As String

            ObjMenuDs = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If ObjMenuDs.Tables.Count > 0 Then
                With ObjMenuDs.Tables(0).Rows(0)
                    strPreQueryStrings = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim(), "String")
                    LnkStr = FnChkDBNull(.Item("link").Trim(), "String")
                    MenuType = FnChkDBNull(.Item("MnuType").Trim(), "String")

                    If MenuType = "M" Then
                        strFullLink = LnkStr
                    Else
                        strFullLink = LnkStr & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strPreQueryStrings
                End With

                scrpt = "<SCRIPT language='javascript'>FnLinkUp('" & strFullLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", scrpt)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim ObjMenuDs As New DataSet
            Dim LnkStr As String
            Dim strFullLink As String
            Dim MenuType As String
            Dim scrpt As String
            Dim strPreQueryStrings As String


            ObjMenuDs = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If ObjMenuDs.Tables.Count > 0 Then
                With ObjMenuDs.Tables(0).Rows(0)
                    strPreQueryStrings = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim(), "String")
                    LnkStr = FnChkDBNull(.Item("link").Trim(), "String")
                    MenuType = FnChkDBNull(.Item("MnuType").Trim(), "String")

                    If MenuType = "M" Then
                        strFullLink = LnkStr
                    Else
                        strFullLink = LnkStr & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strPreQueryStrings
                End With
                scrpt = "<SCRIPT language='javascript'>FnLinkUp('" & strFullLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", scrpt)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScr As String

            strScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScr & "EntColl") Is Nothing Then
                Session.Add(strScr & "EntColl", ColnEntVar)
            Else
                Session(strScr & "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScr As String

            strScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScr & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScr & "EntColl")
            Else
                procInitEntVar()
            End If

        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScr As String

            strScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScr & "Dsflds") Is Nothing Then
                Session.Add(strScr & "Dsflds", dsFlds)
            Else
                Session(strScr & "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScr As String

            strScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strScr & "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strScr & "Dsflds"), DataSet)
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
