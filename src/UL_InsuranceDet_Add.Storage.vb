#Region "Namespaces"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo
Imports System.Web.HttpContext
#End Region
Partial Public Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

    '------------------------------------------------------------------------------
    ' Page : UL_InsuranceDet_Add.aspx 
    ' Purpose : This page includes operations like New, Close, Undo, Cancel Actions
    '------------------------------------------------------------------------------

#Region "PageControls"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        '*******************************************************************************************************
        '   Event Name                  :   btnHdnErrMsg_ServerClick
        '   Event Description           :   to raise events related to onclick of it's corresponding client side
        '                                   button.
        '********************************************************************************************************
        Try
            Dim bRedirect As Boolean = False

            Dim strMsgValue As String = HdnErrMsgvalue.Value
            If strMsgValue = "Y" And (FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions"))) Then
                blnAllowOverride = True
                'Previously Checking with BRExceptions, but BR is not giving statement for break hence blocking all authorized btn click(In commonvalidate only)
                '----need to work only for override---
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                'Raising Events related to Toolbar
                '---Actions are Override, Save, Cancel
                HdnErrMsgvalue.Value = ""
                Exit Sub
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(ScrId & "EntColl") = Nothing
                    Session(ScrId & "Dsflds") = Nothing
                    'To remove session when navigating to screens using btnUp
                    Exit Sub
                End If
            End If
            If (Not IsNothing(ViewState("IsFromEvent"))) Then
                Dim arrPostBackId() As String = ViewState("IsFromEvent").Split("#")
                Select Case arrPostBackId.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = arrPostBackId(0)
                    Case 2
                        ViewState("IsFromEvent") = arrPostBackId(0)
                        SetFocus(arrPostBackId(1))
                End Select
            End If

            If (ViewState("IsFromEvent") <> "True") Then
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strMsgValue = "N" Then
                            bRedirect = True
                        ElseIf blnHasChildPage Then 'User confirms Yes
                            'Following code is for Menu user clicks on OK button 
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If
                FnRetriveFromDs()
                If bRedirect Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                Else
                    If (StrScrType = "V") And (ViewState("PreTBAction") = "V") Then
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
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "PageMethods"
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        '*********************************************************************************
        '   Event                   :   PageUnload
        '   Event Description       :   Clears all the login specific global variables
        '   Input Parameters        :   ByVal sender As Object, ByVal e As System.EventArgs 
        '*********************************************************************************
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
        Catch objException As Exception
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub procInitEntVar()
        'to intialise environment variables collection
        '*************************************************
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

            'new param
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
        '*************************************************************************************************
        '   Procedure Name          :   ProcBtnUp
        '   Procedure Description   :   Procedure used to Show the Up menu
        '   Input Parameters        :   none
        '   Return Values           :   none
        '   Date                    :   April 18, 2005 
        '*************************************************************************************************
        Try
            Dim dsUpMenu As New DataSet()
            Dim dtrUpMenu As DataRow

            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                dtrUpMenu = dsUpMenu.Tables(0).Rows(0)
                Dim StrTmp As String = HdnPageQryStrVal.Value

                'The HdnPageQryStrVal.Valueis set here to store the query string values in a querystring format to send it to the next page
                'seperated by |
                HdnPageQryStrVal.Value = FnChkDBNull(dtrUpMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrUpMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrUpMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrUpMenu("AccessRights").Trim, "String")
                Dim StrLink As String = FnChkDBNull(dtrUpMenu("link").Trim, "String")
                Dim MnuType As String = FnChkDBNull(dtrUpMenu("MnuType").Trim, "String")
                Dim StrMnuLink As String
                If MnuType = "M" Then
                    StrMnuLink = StrLink
                Else
                    StrMnuLink = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & _
                                            "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                                            "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & _
                                            "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrTmp
                'releasing instances
                dtrUpMenu = Nothing
                Dim Script As String

                Script = "<SCRIPT language='javascript'>FnLinkUp('" & StrMnuLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", Script)
            End If

        Catch objException As Exception
            Throw

        End Try


    End Sub

    Private Sub ProcBtnClose()
        '''****************************************************************************************************************
        '''   Procedure Name          :   ProcBtnClose
        '''   Procedure Description   :   Procedure used to Show the Top menu. 
        '''   Input Parameters        :   none
        '''   Return Values           :   none
        '''   Date                    :   April 18, 2005 
        '''****************************************************************************************************************
        Try
            Dim dsTopMenu As New DataSet()
            Dim dtrTopMenu As DataRow

            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopMenu.Tables.Count > 0 Then
                dtrTopMenu = dsTopMenu.Tables(0).Rows(0)
                Dim StrTmp As String = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(dtrTopMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrTopMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrTopMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrTopMenu("AccessRights").Trim, "String")
                Dim StrLink As String = FnChkDBNull(dtrTopMenu("link").Trim, "String")
                Dim MnuType As String = FnChkDBNull(dtrTopMenu("MnuType").Trim, "String")
                Dim StrMnuLink As String
                If MnuType = "M" Then
                    StrMnuLink = StrLink
                Else
                    StrMnuLink = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & _
                                            "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                                            "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & _
                                            "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrTmp
                'releasing instances
                dtrTopMenu = Nothing
                Dim Script As String
                Script = "<SCRIPT language='javascript'>FnLinkUp('" & StrMnuLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", Script)
            End If

        Catch objException As Exception
            Throw

        End Try

    End Sub

    Private Sub AsgnEntColintoStorage()
        'asigns collection to session variable and application variable
        '***************************************************************
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then   'First_Time
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        'gets collection from session variable and application variable
        '***************************************************************
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") IsNot Nothing Then  'From 2nd Time
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        'asigns dataset to session variable
        '***********************************
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        'gets dataset from session variable
        '**********************************
        Try
            'Getting from Session
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") IsNot Nothing Then  'From 2nd Time
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        'Refresh environment variables collection
        '*****************************************
        Try
            If Not (IsNothing(Session("evUsrBrwLang"))) Then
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
        'Display environment variables & defaults
        '*****************************************
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3) 'Reading Menu Path from Page Hidden Value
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
