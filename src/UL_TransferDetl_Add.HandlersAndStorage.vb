Imports System.EventArgs
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONO.SAM
Imports WELNONO.OM_CustInfo
Imports WELNONO.CM_CustInfo
Imports WELNONO.DAL_CustInfo
Imports System.Exception
Imports System.Xml.XPath

Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

#Region "Page Events"

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex) : Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex) : Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex) : Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex) : Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnStayInPg As Boolean = False
            Dim strHdnResult As String
            Dim StrSplitValue() As String
            strHdnResult = HdnErrMsgvalue.Value
            If strHdnResult = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    Me.ViewState("IsFromPostBack") = "False"
                    Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session.Item(strScrId & "EntColl") = Nothing
                    Session.Item(strScrId & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    StrSplitValue = Me.ViewState("IsFromEvent").Split("#")
                    Select Case StrSplitValue.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = StrSplitValue(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = StrSplitValue(0)
                            SetFocus(StrSplitValue(1))
                    End Select
                End If
                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" AndAlso FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strHdnResult = "N" Then
                            blnStayInPg = True
                        Else
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag") : Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnStayInPg = True Then
                        Me.ViewState("PreTBAction") = "Z" : ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex) : Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex) : Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Unload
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
            ExceptionManager.Publish(ex) : Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex) : Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


#Region "Procedure To Initialize Entity Variables"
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

        Catch : Throw
        End Try
    End Sub
#End Region

#Region "Menu Up/Close Menu"
    Private Sub ProcBtnUp()
        Try
            Dim dsMnu As New DataSet
            Dim mnuRow As DataRow
            Dim StrLinkUp As String
            Dim MnuLink, MnuType As String
            Dim StrScript As String

            dsMnu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMnu.Tables.Count > 0 Then
                mnuRow = dsMnu.Tables(0).Rows(0)
                Dim strTmp As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(mnuRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(mnuRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(mnuRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(mnuRow("AccessRights").Trim, "String")
                MnuLink = FnChkDBNull(mnuRow("link").Trim, "String")
                MnuType = FnChkDBNull(mnuRow("MnuType").Trim, "String")
                If MnuType = "M" Then
                    StrLinkUp = MnuLink
                Else
                    StrLinkUp = MnuLink & "?" & "ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
                    StrLinkUp += "&" & "MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    StrLinkUp += "&" & "SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    StrLinkUp += "&" & "MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTmp
                mnuRow = Nothing
                StrScript = "<SCRIPT language='javascript'>" & "FnLinkUp(" & "'" & StrLinkUp & "'" & ")" & "</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch : Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Try
            Dim dsMnu As New DataSet
            Dim mnuRow As DataRow
            Dim StrLinkUp As String
            Dim MnuLink, MnuType As String
            Dim StrScript As String
            dsMnu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMnu.Tables.Count > 0 Then
                mnuRow = dsMnu.Tables(0).Rows(0)
                Dim strTmp As String = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(mnuRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(mnuRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(mnuRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(mnuRow("AccessRights").Trim, "String")
                MnuLink = FnChkDBNull(mnuRow("link").Trim, "String")
                MnuType = FnChkDBNull(mnuRow("MnuType").Trim, "String")

                If MnuType = "M" Then
                    StrLinkUp = MnuLink
                Else
                    StrLinkUp = MnuLink & "?" & "ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
                    StrLinkUp += "&" & "MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    StrLinkUp += "&" & "SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    StrLinkUp += "&" & "MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strTmp
                mnuRow = Nothing
                StrScript = "<SCRIPT language='javascript'>" & "FnLinkUp(" & "'" & StrLinkUp & "'" & ")" & "</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch : Throw
        End Try
    End Sub
#End Region

#Region "ColnEntVar, dsFlds, OMAN"
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch : Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "EntColl") Is Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch : Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch : Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "Dsflds") Is Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch : Throw
        End Try
    End Sub

#End Region

#Region "Procedure to refresh session informations "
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

        Catch : Throw
        End Try
    End Sub
#End Region

End Class
