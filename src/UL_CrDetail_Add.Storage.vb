#Region " Imports "

Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports TTDateWeb
Imports WELNONOFRW.FRW.TTErrorHandler


#End Region

Partial Public Class UL_CrDetail_Add
    Inherits System.Web.UI.Page

#Region "PAGE EVENTS"

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnAsk As Boolean
            Dim StrErrMsgVal As String
            Dim arrHdnScrSeq() As String
            blnAsk = False 'To Trigger the btn cmd click from Account No Event,only if User choose 'Yes'
            StrErrMsgVal = HdnErrMsgvalue.Value
            If StrErrMsgVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"
                Dim EntStorVar As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(EntStorVar + "EntColl") = Nothing
                Session(EntStorVar + "Dsflds") = Nothing
                Exit Sub
            Else
                If Not IsNothing(ViewState("IsFromEvent")) Then

                    arrHdnScrSeq = ViewState("IsFromEvent").Split("#")
                    Select Case arrHdnScrSeq.Length
                        Case 1
                            ViewState("IsFromEvent") = arrHdnScrSeq(0)
                        Case 2
                            ViewState("IsFromEvent") = arrHdnScrSeq(0)
                            SetFocus(arrHdnScrSeq(1))
                        Case 0
                            ViewState("IsFromEvent") = "False"
                    End Select
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrErrMsgVal = "N" Then
                                blnAsk = True
                            Else
                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If

                    FnRetriveFromDs()
                    If blnAsk Then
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
        Catch Exc As Exception
            ExceptionManager.Publish(Exc)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exc)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '*******************************************************
    '* FUNCTION UNLOAD             
    '*******************************************************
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

        Catch Exc As Exception
            ExceptionManager.Publish(Exc)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exc)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "TOOLBAR EVENTS FOR LINKING"

    '*******************************************************
    '* PROCEDURE FOR INITIALISING THE EVENT COLLECTION VARIABLE
    '*******************************************************
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            'INITIALISING THE EVENT COLLECTION VARIBLES
            'THE SEQUENCE OF ASSIGNING THE VALUES FOR VARIOUS EVENTS SHOULD BE
            'SAME AS ASSIGNED BY THE CREATION PROCEDURE (ProcAsgnColValues)
            'FROM THE RETRIEVE PROCEDURE

            'EVENT VARIABLES FOR PAGE LOAD FOR SERVER 

            'ASSIGINING EVENT VALUES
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

        Catch Exc As Exception
            Throw
        End Try
    End Sub


    '*******************************************************
    '* PROCEDURE UP 
    '*******************************************************
    Private Sub ProcBtnUp()
        Try
            Dim DsUpMenu As New DataSet
            Dim StrLinkUrl As String
            Dim StrUPLink As String
            Dim StrQrystr As String
            Dim strMnuType As String

            DsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsUpMenu.Tables.Count > 0 Then
                With DsUpMenu.Tables(0).Rows(0)
                    StrQrystr = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")

                    StrUPLink = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If strMnuType = "M" Then
                        StrLinkUrl = StrUPLink
                    Else
                        StrLinkUrl = StrUPLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = StrQrystr
                End With
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch Exc As Exception
            Throw
        End Try
    End Sub

    '*******************************************************
    '* PROCEDURE CLOSE 
    '*******************************************************
    Private Sub ProcBtnClose()
        Try
            Dim DsTopMenu As New DataSet
            Dim StrLinkUrl As String
            Dim StrUPLink As String
            Dim StrQrystr As String
            Dim strMnuType As String

            DsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsTopMenu.Tables.Count > 0 Then
                With DsTopMenu.Tables(0).Rows(0)
                    StrQrystr = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")

                    StrUPLink = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If strMnuType = "M" Then
                        StrLinkUrl = StrUPLink
                    Else
                        StrLinkUrl = StrUPLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = StrQrystr
                End With
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch Exc As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "VIEWSTATE HANDLING"

    '*******************************************************
    '* PROCEDURE FOR ASIGNING COLLECTION THE SVALUES TO ENTVARS
    '*******************************************************
    Private Sub AsgnEntColintoStorage()
        Try
            Dim EntStorVar As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(EntStorVar + "EntColl") Is Nothing Then
                Session.Add(EntStorVar + "EntColl", ColnEntVar)
            Else
                Session(EntStorVar + "EntColl") = ColnEntVar
            End If


        Catch Exc As Exception
            Throw
        End Try
    End Sub

    '*******************************************************
    '* PROCEDURE FOR GETTING COLLECTION THE SVALUES FRM SESSION
    '*******************************************************
    Private Sub GetEntColFrmStorage()
        Try
            Dim EntStorVar As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(EntStorVar + "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(EntStorVar + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If

        Catch Exc As Exception
            Throw
        End Try
    End Sub

    '*******************************************************
    '* PROCEDURE FOR ASIGNING DATASETS TO SESSION
    '*******************************************************
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrDsFldsStorVar As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrDsFldsStorVar + "Dsflds") Is Nothing Then
                Session.Add(StrDsFldsStorVar + "Dsflds", dsFlds)
            Else
                Session(StrDsFldsStorVar + "Dsflds") = dsFlds
            End If


        Catch Exc As Exception
            Throw
        End Try
    End Sub

    '*******************************************************
    '* PROCEDURE FOR GETTING THE DATASETS FROM SESSION
    '*******************************************************
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrDsFldsStorVar As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrDsFldsStorVar + "Dsflds") Is Nothing Then
                dsFlds = Session(StrDsFldsStorVar + "Dsflds")
            End If


        Catch Exc As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Procedures "

    '*******************************************************
    '* PROCEDURE TO REFRESH SESSION VALUES 
    '*******************************************************
    Private Sub ProcRefreshSessions()

        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            'Refreshing Session Values

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")

        Catch Exc As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "GLOBAL ENTVARS ASSIGNMENT PROCEDURE"
    '***************************************************
    '* PROCEDURE FOR ASIGNING THE SCREEN ENVIRONMENT VARIABLES
    '*******************************************************
    Private Sub ProcAsgnEntValues()

        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch Exc As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
