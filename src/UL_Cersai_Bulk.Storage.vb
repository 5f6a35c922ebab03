#Region "Imports"
Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Web.Services
Imports System.DBNull
Imports System.Math
Imports System.Net.Mail
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Data.SqlClient
Imports System.Configuration.ConfigurationManager
Imports System.Web.Configuration
Imports System.Security.Principal
Imports WELNONOFRW.FRW.TTErrorHandler
#End Region

Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page


    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Me.ViewState("FLAG") = "1"
            Dim blnCanProcess As Boolean = False
            Dim StrAlertChoice As String = HdnErrMsgvalue.Value

            If StrAlertChoice = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

                Session(StrScrId & "EntColl") = Nothing
                Session(StrScrId & "Dsflds") = Nothing

                Exit Sub
            Else
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    Dim PopUpFrmEvent As String() = Me.ViewState("IsFromEvent").Split("#")
                    Select Case PopUpFrmEvent.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = PopUpFrmEvent(0) 'Value True True# alone should be sent from Events so that default focus then happens
                        Case 2
                            Me.ViewState("IsFromEvent") = PopUpFrmEvent(0)
                            SetFocus(PopUpFrmEvent(1))
                    End Select
                End If
                If Me.ViewState("IsFromEvent") <> "True" Then
                    'New condition checking to avoid refresh on success of cancel msg hadling and only for view
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrAlertChoice = "N" Then
                                blnCanProcess = True
                            Else
                                If blnHasChildPage Then
                                    Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    Me.ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnCanProcess = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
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
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub


    Private Sub Page_Unload(sender As Object, e As System.EventArgs) Handles Me.Unload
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Try
            Dim objMenuDataSet As New Data.DataSet
            objMenuDataSet = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            Dim strmenulink, strLinkUrl, strmenutyp, strScript, strHdnPageQryStrVal As String
            Dim objMenuDataRow As DataRow

            If objMenuDataSet.Tables.Count > 0 Then
                objMenuDataRow = objMenuDataSet.Tables(0).Rows(0)
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objMenuDataRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objMenuDataRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objMenuDataRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objMenuDataRow("AccessRights").Trim, "String")
                strmenulink = FnChkDBNull(objMenuDataRow("link").Trim, "String")
                strmenutyp = FnChkDBNull(objMenuDataRow("MnuType").Trim, "String")
                If strmenutyp = "M" Then

                    strLinkUrl = strmenulink

                Else

                    strLinkUrl = strmenulink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If

                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                objMenuDataRow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub ProcBtnClose()
        Try
            Dim objMenuDataSet As New Data.DataSet
            objMenuDataSet = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            Dim strmenulink, strLinkUrl, strmenutyp, strScript, strHdnPageQryStrVal As String
            Dim objMenuDataRow As DataRow

            If objMenuDataSet.Tables.Count > 0 Then
                objMenuDataRow = objMenuDataSet.Tables(0).Rows(0)
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objMenuDataRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objMenuDataRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objMenuDataRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objMenuDataRow("AccessRights").Trim, "String")
                strmenulink = FnChkDBNull(objMenuDataRow("link").Trim, "String")
                strmenutyp = FnChkDBNull(objMenuDataRow("MnuType").Trim, "String")
                If strmenutyp = "M" Then

                    strLinkUrl = strmenulink

                Else

                    strLinkUrl = strmenulink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If

                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                objMenuDataRow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)

            End If



        Catch ex As Exception
            Throw
        End Try

    End Sub
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                procInitEntVar()
            Else
                ColnEntVar = Session(strScrId & "EntColl")
            End If
        Catch ex As Exception
            Throw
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
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                '   do nothing 
            Else
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub ProcRefreshSessions()
        Try
            'Coded to default the session language to default bank language if the session variable is empty
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            'Added to set the Records modify status as false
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
