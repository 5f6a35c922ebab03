#Region "Namespaces"



Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.SAM
Imports WELNONO.LU

Imports System.Data.SqlClient
Imports System.Web.Services

Imports WELNONO.OM_Loans




#End Region

Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    

    
    
    
#End Region

#Region " Global Declaration "


#End Region

#Region "Button Events"

    
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session.Item("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session.Item("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session.Item("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session.Item("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


#Region "Procedure to Initialise entity variables"

    Private Sub procInitEntVar()

        Try
            'Init of Var
            ReDim ColnEntVar(23)

            'evUserId
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'evJobRole
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'evLogDt
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'evLogTime
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'evMnuId
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'evScrId
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'evOprtnTag
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'evRecStatus
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            'evTaskName
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            'evBrId
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            'evBrName
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            'evBusnsDt
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            'evBrCyId
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            'evBrDefLangId
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add((Session("evBrDefLangId")), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            'evAccessRights
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            'evDateTime
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            'evUsrBrwLang
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            'evGenUniqueID
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            'evOMSplValue
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            'evOMSessionValue
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            'evCmpName
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'evRecModifiedStatus
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            'evModifiedBy
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            'evModifiedDate
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to handle UP Button"

    Private Sub ProcBtnUp()
        Dim dsMnu As DataSet
        Dim StrLink As String
        Dim StrLinkUrl As String
        Dim strMnuType As String
        Dim StrScrJs As String
        Dim StrCurrHidPageVal As String

        Try
            dsMnu = New DataSet

            dsMnu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMnu.Tables.Count > 0 Then
                Dim dRow As DataRow
                dRow = dsMnu.Tables(0).Rows(0)

                StrCurrHidPageVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(dRow("MId").Trim, "String") + "|"           'Menu Id
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("ScrId").Trim, "String") + "|"        'Script Id
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("MenuPath").Trim, "String") + "|"     'Menu Path
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("AccessRights").Trim, "String")       'Access Rights
                StrLink = FnChkDBNull(dRow("link").Trim, "String")                          'Link page
                strMnuType = FnChkDBNull(dRow("MnuType").Trim, "String")                    'Display Type
                If strMnuType = "M" Then
                    StrLinkUrl = StrLink
                Else
                    StrLinkUrl = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = StrCurrHidPageVal

                dRow = Nothing

                StrScrJs = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScrJs)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure To handle Close Button"

    Private Sub ProcBtnClose()

        Dim dsMnu As DataSet
        Dim StrLink As String
        Dim StrLinkUrl As String
        Dim strMnuType As String
        Dim StrScrJs As String
        Dim StrCurrHidPageVal As String

        Try
            dsMnu = New DataSet

            dsMnu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMnu.Tables.Count > 0 Then
                Dim dRow As DataRow
                dRow = dsMnu.Tables(0).Rows(0)

                StrCurrHidPageVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dRow("MId").Trim, "String") + "|"           'Menu Id
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("ScrId").Trim, "String") + "|"        'Script Id
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("MenuPath").Trim, "String") + "|"     'Menu Path
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("AccessRights").Trim, "String")       'Access Rights
                StrLink = FnChkDBNull(dRow("link").Trim, "String")                          'Link page
                strMnuType = FnChkDBNull(dRow("MnuType").Trim, "String")                    'Display Type
                If strMnuType = "M" Then
                    StrLinkUrl = StrLink
                Else
                    StrLinkUrl = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = StrCurrHidPageVal
                dRow = Nothing

                StrScrJs = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScrJs)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


#Region "Procedures For Function Objects Persistance"

    Private Sub AsgnEntColintoStorage()
        Dim StrScrId As String
        Try

            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(StrScrId & "EntColl") Is Nothing Then
                Session.Add(StrScrId & "EntColl", ColnEntVar)
            Else
                Session(StrScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "EntColl") Is Nothing Then
                ColnEntVar = Session(StrScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Dim StrScrId As String

        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(StrScrId & "Dsflds") Is Nothing Then
                Session.Add(StrScrId & "Dsflds", dsFlds)
            Else
                Session(StrScrId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrScrId & "Dsflds") Is Nothing Then
                dsFlds = Session(StrScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Control Events"

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnCancel As Boolean
        Dim StrBtnActionValue As String
        Dim StrScrId As String
        Try
            blnCancel = False
            StrBtnActionValue = HdnErrMsgvalue.Value

            If (StrBtnActionValue = "Y") And (FnIsMsgTypeExist(ViewState.Item("StrRtnErrMsg"), UCase("BRExceptions"))) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session.Item("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"
                StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) ' @ ScriptId
                Session(StrScrId & "EntColl") = Nothing
                Session(StrScrId & "Dsflds") = Nothing
                Exit Sub
            Else

                If Not IsNothing(ViewState.Item("IsFromEvent")) Then
                    Dim aryIsEvent As String()
                    aryIsEvent = ViewState.Item("IsFromEvent").Split("#")
                    Select Case aryIsEvent.Length
                        Case Is = 0
                            ViewState.Item("IsFromEvent") = "False"
                        Case Is = 1
                            ViewState.Item("IsFromEvent") = aryIsEvent(0)
                        Case Is = 2
                            ViewState.Item("IsFromEvent") = aryIsEvent(0)
                            SetFocus(aryIsEvent(1))
                    End Select
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState.Item("StrRtnErrMsg"), UCase("Process")) Then
                            If StrBtnActionValue = "N" Then
                                blnCancel = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    If blnCancel Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf ((StrScrType = "V") And (ViewState("PreTBAction") = "V")) Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                        FnToolbarActions(ViewState.Item("PreTBAction"), True)
                    End If

                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                    ToolTxt.Value = ViewState.Item("PreTBAction")

                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session.Item("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "PageUnLoad Event"

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing

            objTdll = Nothing
            objUIFunctions = Nothing

            StrSeperator = Nothing  'User defined seperator for sending multi parameters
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
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session.Item("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
