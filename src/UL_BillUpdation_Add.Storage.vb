Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls.HtmlGenericControl
Imports System.Web.UI.HtmlControls.HtmlInputRadioButton
Imports System.Web.UI.HtmlControls.HtmlInputCheckBox

Imports System.Web.HttpServerUtility
Imports System.Web.UI.HtmlControls
Imports System.Web.Services

Imports System.Data
Imports System.Data.SqlClient


Imports TTHAddMsg
Imports TTHViewMsg
Imports TTHDelMsg
Imports TTHFetchMsg
Imports TTHModifyMsg
Imports WELNONOFRW
Imports WELNONOFRW.FRW

Imports TTDateWeb

Partial Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick

        Try
            Dim blnDoNotproceed As Boolean = False
            Dim strErrMsgVal As String = HdnErrMsgvalue.Value

            If strErrMsgVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim StrSesName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrSesName & "EntColl") = Nothing
                    Session(StrSesName & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not (IsNothing(ViewState("IsFromEvent"))) Then
                    Dim aryMesg() As String = ViewState("IsFromEvent").Split("#")
                    Select Case aryMesg.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = aryMesg(0)
                        Case 2
                            ViewState("IsFromEvent") = aryMesg(0)
                            SetFocus(aryMesg(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then

                            If strErrMsgVal = "N" Then
                                'Checkbox is unchecked - In RE - No
                                blnDoNotproceed = True
                            ElseIf blnHasChildPage Then
                                'Checkbox is checked - In RE - Yes: Continue Processing
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If

                        End If

                    End If

                    FnRetriveFromDs()
                    If blnDoNotproceed Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        'View Screens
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
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing

        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------

    '' procedure used to set the intial values to the Entity variable collection-
    Private Sub procInitEntVar()


        Try
            Dim index As Integer = 0
            ColnEntVar = New Collection(23) {}


            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(index).Add("evUsrId", "NAME")
            index += 1


            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(index).Add("evJobRole", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(index).Add("evLogDt", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(index).Add("evLogTime", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(index).Add("evMnuId", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(index).Add("evScrId", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add("Z", "INNERTEXT")
            ColnEntVar(index).Add("evOprtnTag", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evRecStatus", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evTaskName", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(index).Add("evBrId", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(index).Add("evBrName", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(index).Add("evBusnsDt", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(index).Add("evBrCyId", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(index).Add("evBrDefLangId", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(index).Add("evAccessRights", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(index).Add("evDateTime", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(index).Add("evUsrBrwLang", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(index).Add("evGenUniqueID", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evOMSplValue", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evOMSessionValue", "NAME")
            index += 1

            ColnEntVar(index) = New Collection
            ColnEntVar(index).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(index).Add("evCmpName", "NAME")
            index += 1

            ColnEntVar(index) = New Collection ' evRecModifiedStatus
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evRecModifiedStatus", "NAME")
            index += 1

            ColnEntVar(index) = New Collection ' evModifiedBy
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evModifiedBy", "NAME")
            index += 1

            ColnEntVar(index) = New Collection ' evModifiedDate
            ColnEntVar(index).Add("", "INNERTEXT")
            ColnEntVar(index).Add("evModifiedDate", "NAME")
            index += 1

        Catch

            Throw
        End Try

    End Sub


    Private Sub ProcBtnUp()
        Dim dsUpLink As DataSet
        Dim dtrow As DataRow
        Dim strurlLink As String
        Dim StrhyprLink As String
        Dim strMnuType As String
        Dim strScript As String
        Dim StrPrevPageQryStr As String

        Try

            dsUpLink = New DataSet

            dsUpLink = ObjOmMgr.FnGetUpMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsUpLink.Tables.Count > 0 Then
                dtrow = dsUpLink.Tables(0).Rows(0)

                StrPrevPageQryStr = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(dtrow.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow.Item("AccessRights").Trim, "String")
                strurlLink = FnChkDBNull(dtrow.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(dtrow.Item("MnuType").Trim, "String")

                If strMnuType = "M" Then
                    StrhyprLink = strurlLink
                Else
                    StrhyprLink = strurlLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = StrPrevPageQryStr
                dtrow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + StrhyprLink + "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", strScript)
            End If

        Catch
            Throw

        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim dsUpLink As DataSet
        Dim dtrow As DataRow
        Dim strurlLink As String
        Dim StrhyprLink As String
        Dim strMnuType As String
        Dim strScript As String
        Dim StrPrevPageQryStr As String

        Try

            dsUpLink = New DataSet

            dsUpLink = ObjOmMgr.FnGetTopMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsUpLink.Tables.Count > 0 Then
                dtrow = dsUpLink.Tables(0).Rows(0)

                StrPrevPageQryStr = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(dtrow.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow.Item("AccessRights").Trim, "String")
                strurlLink = FnChkDBNull(dtrow.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(dtrow.Item("MnuType").Trim, "String")

                If strMnuType = "M" Then
                    StrhyprLink = strurlLink
                Else
                    StrhyprLink = strurlLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrPrevPageQryStr
                dtrow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + StrhyprLink + "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", strScript)
            End If

        Catch
            Throw

        End Try
    End Sub

    ''AsgnEntColintoStorage: assigns the Entity collection to the session
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrSesName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(StrSesName & "EntColl") Is Nothing Then
                Session.Add(StrSesName & "EntColl", ColnEntVar)
            Else
                Session(StrSesName & "EntColl") = ColnEntVar
            End If
        Catch

            Throw
        End Try
    End Sub

    ''GetEntColFrmStorage:gets the Entity collection from the session
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrSesName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrSesName & "EntColl") Is Nothing Then
                ColnEntVar = Session(StrSesName & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch

            Throw
        End Try
    End Sub

    '' AsgnDsfldsintoSession: assigns the Dataset containing the Fieldnames  to the Session
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrSesName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(StrSesName & "Dsflds") Is Nothing Then
                Session.Add(StrSesName & "Dsflds", dsFlds)
            Else
                Session(StrSesName & "Dsflds") = dsFlds
            End If
        Catch

            Throw
        End Try
    End Sub

    '' GetDsfldsFrmSession:gets the Dataset containing the Fieldnames  from session
    Private Sub GetDsfldsFrmSession()
        Try

            Dim StrSesName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrSesName & "Dsflds") Is Nothing Then
                dsFlds = Session(StrSesName & "Dsflds")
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

    '' ProcAsgnEntValues:Function to assign The entity variable collection values to the Server controls
    Private Sub ProcAsgnEntValues()
        Try
            'assign values to the ToolBar Header''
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
