Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.IO
Imports System.Exception
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.OM_CustInfo
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO

Partial Class UL_Purchase_Add
    Inherits System.Web.UI.Page
#Region "Class Variable Declarations"
#End Region

#Region "buttons"
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex) ' publish the exception
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex) ' publish the exception
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnSkip As Boolean = False
            Dim strHdnErrMsg As String = HdnErrMsgvalue.Value
            If strHdnErrMsg = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(Me.ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim StrScrId As String
                    StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrScrId + "EntColl") = Nothing
                    Session(StrScrId + "Dsflds") = Nothing
                Else

                    If Not IsNothing(ViewState("IsFromEvent")) Then
                        Dim strOrgValues() As String = ViewState("IsFromEvent").Split("#")
                        Select Case strOrgValues.Length
                            Case 0
                                ViewState("IsFromEvent") = "False"
                            Case 1
                                ViewState("IsFromEvent") = strOrgValues(0)
                            Case 2
                                ViewState("IsFromEvent") = strOrgValues(0)
                                Me.SetFocus(strOrgValues(1))
                        End Select
                    End If
                    If ViewState("IsFromEvent") <> "True" Then
                        If Me.ToolTxt.Value = "C" Then
                            If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                                If strHdnErrMsg = "N" Then
                                    blnSkip = True
                                ElseIf blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                        FnRetriveFromDs()
                        If blnSkip Then
                            ViewState("PreTBAction") = "Z"
                            ProcCancelAction()
                        ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                            ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                            FnToolbarActions(ViewState("PreTBAction"), True)
                        End If
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        Me.ToolTxt.Value = ViewState("PreTBAction")
                        FnRecModifyStatus(True)
                        FnChangeToPreTBAction()
                    Else
                        ViewState("IsFromEvent") = "False"
                    End If

                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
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
        'Initialise the Core_When_Page_Entry Variables
        Try
            ReDim Me.ColnEntVar(23)

            'InitiliseEnterpriseVariables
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
        Dim dsMenu As New DataSet
        Dim strPage As String
        Dim strSource As String
        Dim drAllMnu As DataRow
        Dim strScripts As String
        Dim strHdnValue As String
        Try
            dsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMenu.Tables.Count > 0 Then
                drAllMnu = dsMenu.Tables(0).Rows(0)
                strHdnValue = Me.HdnPageQryStrVal.Value
                'set the page mid, scrid, menu path and accessrights on the hdn var on the page
                Me.HdnPageQryStrVal.Value = FnChkDBNull(drAllMnu.Item("MId").Trim(), "String") + "|"
                Me.HdnPageQryStrVal.Value += FnChkDBNull(drAllMnu.Item("ScrId").Trim(), "String") + "|"
                Me.HdnPageQryStrVal.Value += FnChkDBNull(drAllMnu.Item("MenuPath").Trim(), "String") + "|"
                Me.HdnPageQryStrVal.Value += FnChkDBNull(drAllMnu.Item("AccessRights").Trim(), "String")
                strPage = FnChkDBNull(drAllMnu.Item("link").Trim(), "String")
                strScripts = FnChkDBNull(drAllMnu.Item("MnuType").Trim(), "String")
                If strScripts = "M" Then
                    strSource = strPage
                Else
                    strSource = strPage + "?ACR=" + FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) + "&MID=" + _
                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1) + "&SCR=" + _
                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) + "&MPT=" + _
                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
                End If
                Me.HdnPageQryStrVal.Value = strHdnValue
                drAllMnu = Nothing
                strScripts = "<SCRIPT language='javascript'>FnLinkUp('" + strSource + "')</SCRIPT>"
                Me.RegisterStartupScript("UpMenu", strScripts)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim dsMenu As New DataSet
        Dim strPage As String
        Dim strSource As String
        Dim drAllMnu As DataRow
        Dim strScripts As String
        Dim strHdnValue As String

        Try
            dsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMenu.Tables.Count > 0 Then
                drAllMnu = dsMenu.Tables(0).Rows(0)
                strHdnValue = Me.HdnPageQryStrVal.Value
                'set the page mid, scrid, menu path and accessrights on the hdn var on the page
                Me.HdnPageQryStrVal.Value = FnChkDBNull(drAllMnu.Item("MId").Trim(), "String") + "|"
                Me.HdnPageQryStrVal.Value += FnChkDBNull(drAllMnu.Item("ScrId").Trim(), "String") + "|"
                Me.HdnPageQryStrVal.Value += FnChkDBNull(drAllMnu.Item("MenuPath").Trim(), "String") + "|"
                Me.HdnPageQryStrVal.Value += FnChkDBNull(drAllMnu.Item("AccessRights").Trim(), "String")
                strPage = FnChkDBNull(drAllMnu.Item("link").Trim(), "String")
                strScripts = FnChkDBNull(drAllMnu.Item("MnuType").Trim(), "String")
                If strScripts = "M" Then
                    strSource = strPage
                Else
                    strSource = strPage + "?ACR=" + FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) + "&MID=" + _
                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1) + "&SCR=" + _
                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) + "&MPT=" + _
                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
                End If
                'restore the previous page values
                Me.HdnPageQryStrVal.Value = strHdnValue
                drAllMnu = Nothing
                strScripts = "<SCRIPT language='javascript'>FnLinkUp('" + strSource + "')</SCRIPT>"
                Me.RegisterStartupScript("CloseMenu", strScripts)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()

        Dim strChildParnt As String
        Try
            strChildParnt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strChildParnt + "EntColl") Is Nothing Then
                'Store the page entry variable collection in the session
                Session.Add(strChildParnt + "EntColl", ColnEntVar)
            Else
                Session(strChildParnt + "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()

        Dim strChildParnt As String
        Try
            'Retrieve the corresponding page enterprise collection from the session
            strChildParnt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strChildParnt + "EntColl") Is Nothing Then
                'Initialise Page Entry Variable
                procInitEntVar()
            Else
                ColnEntVar = Session(strChildParnt + "EntColl")
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()

        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId + "Dsflds") Is Nothing Then
                'Store the fields dataset in the session
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()

        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId + "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

End Class
