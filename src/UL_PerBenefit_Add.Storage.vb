Imports System


Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Imports System.Xml.Serialization

Imports Microsoft.VisualBasic


Imports TTDateWeb.TTDateWeb
Imports appconfig

Imports System.Web.UI.Page


Imports System.Data.SqlClient

Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_PerBenefit_Add
    Inherits System.Web.UI.Page

#Region "Event Handlers"


    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim Blncancel As Boolean = False
            Dim strYesnoval As String = HdnErrMsgvalue.Value
            If strYesnoval = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If
            If Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Dim strScrId As String
                strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen)
                'Remove the user Collection Object form the memory
                Session(strScrId & Enums.SessnVariables.EntColl.ToString) = Nothing
                Session(strScrId & Enums.SessnVariables.Dsflds.ToString) = Nothing
                Exit Sub
            End If
            If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                Dim strArr() As String
                strArr = Me.ViewState("IsFromEvent").Split("#")
                '' To find whether event Control has scroll values added with the control id
                Select Case strArr.Length
                    Case 0
                        Me.ViewState("IsFromEvent") = "False"
                    Case 1
                        Me.ViewState("IsFromEvent") = strArr(0)
                    Case 2
                        Me.ViewState("IsFromEvent") = strArr(0)
                        SetFocus(strArr(1))
                End Select
            End If
            If Me.ViewState("IsFromEvent") <> "True" Then


                If ToolTxt.Value = "C" Then

                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strYesnoval = "N" Then
                            Blncancel = True
                        Else
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                End If

                FnRetriveFromDs()

                If Blncancel = True Then
                    Me.ViewState("PreTBAction") = "Z" 'Store the present Tool Bar Button details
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


        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
#End Region

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            'Clear the variable in Page_UnLoad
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
#Region "Local Functions"

    Private Sub procInitEntVar()
        Try
            'Initialise the Collection Object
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
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuId), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen), "INNERTEXT")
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
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, AccessRights), "INNERTEXT")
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
            Dim objDsMenu As New DataSet
            objDsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuId), Session("evUsrId"), Session("evJobRole"))

            If objDsMenu.Tables.Count > 0 Then
                Dim drwNewRow As DataRow = objDsMenu.Tables(0).Rows(0)
                Dim tmpPageQry As String
                tmpPageQry = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(drwNewRow.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwNewRow.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwNewRow.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwNewRow.Item("AccessRights").Trim, "String")
                Dim strlink As String = FnChkDBNull(drwNewRow.Item("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(drwNewRow.Item("MnuType").Trim, "String")
                Dim strLinkAddr As String
                If strMnuType = "M" Then 'If it is a Main Menu Link, Show the Main Menu Link Only
                    strLinkAddr = strlink
                Else
                    strLinkAddr = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, AccessRights) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuId) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuPath)
                End If

                HdnPageQryStrVal.Value = tmpPageQry
                drwNewRow = Nothing
                Dim Script As String = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkAddr & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", Script)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim objDsMenu As New DataSet
            objDsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuId), Session("evUsrId"), Session("evJobRole"))

            If objDsMenu.Tables.Count > 0 Then
                Dim drwNewRow As DataRow = objDsMenu.Tables(0).Rows(0)
                Dim tmpPageQry As String
                tmpPageQry = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(drwNewRow.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwNewRow.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwNewRow.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drwNewRow.Item("AccessRights").Trim, "String")
                Dim strlink As String = FnChkDBNull(drwNewRow.Item("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(drwNewRow.Item("MnuType").Trim, "String")
                Dim strLinkAddr As String
                If strMnuType = "M" Then 'If it is a Main Menu Link, Show the Main Menu Link Only
                    strLinkAddr = strlink
                Else
                    strLinkAddr = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, AccessRights) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuId) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuPath)
                End If

                HdnPageQryStrVal.Value = tmpPageQry
                drwNewRow = Nothing
                Dim Script As String = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkAddr & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", Script)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen)


            If Session(strScrId & Enums.SessnVariables.EntColl.ToString) Is Nothing Then
                Session.Add(strScrId & Enums.SessnVariables.EntColl.ToString, ColnEntVar)
            Else
                Session(strScrId & Enums.SessnVariables.EntColl.ToString) = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen)

            If Not Session(strScrId & Enums.SessnVariables.EntColl.ToString) Is Nothing Then
                ColnEntVar = Session(strScrId & Enums.SessnVariables.EntColl.ToString)
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen)

            If Session(strScrId & Enums.SessnVariables.Dsflds.ToString) Is Nothing Then
                Session.Add(strScrId & Enums.SessnVariables.Dsflds.ToString, dsFlds)
            Else
                Session(strScrId & Enums.SessnVariables.Dsflds.ToString) = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen)

            If Session(strScrId & Enums.SessnVariables.Dsflds.ToString) IsNot Nothing Then
                dsFlds = Session(strScrId & Enums.SessnVariables.Dsflds.ToString)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            'Added for refreshing user language selection
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            '*******To Refresh the Status Panel date values*************************************'
            sbDatePnl.InnerText = Now.Date

            '***********************************************************************************'

            FnRecModifyStatus(False)

            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuId)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, Screen)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, MenuPath)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")

            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


End Class
