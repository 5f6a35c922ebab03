#Region "Namespace"
Imports System
Imports System.Data
Imports System.Math
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml

Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTDateManip
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTSystemConfig
Imports WELNONOFRW.FRW.TTEntityVariables
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTSession
Imports WELNONOFRW.FRW.TTParameters
Imports WELNONOFRW.FRW.TTTextSearch
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.SAM

#End Region

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

#Region "Variable Declaration"

#End Region

#Region "Controls"
#End Region

#Region " Page Load "
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        'Purpose        :   In this event attach or assign the required functionality
        Try
            Dim strScriptStart As String
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not IsPostBack Then
                If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrScrId & "PrntTlBarAXN")
                End If
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    Session.Remove(StrScrId & "CALLED")
                End If
            End If

            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            strScriptStart = "<script language=JavaScript>"
            strScriptStart += "fnOnProcessEnd();<"
            strScriptStart += "/script>"
            RegisterStartupScript("OnProcessEnd", strScriptStart)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Toolbar Button Hidden Control "
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        'Purpose        :   In this event we will handle all the toolbar clicks

        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " User Defined Hidden Control "
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        'Purpose    :   Call Business Layer framework functions
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim strOprtnStatus As Object

            strOprtnStatus = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If strOprtnStatus <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"

                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()

            'The following function will set values from ColnEntVar to the Session("OMEntvalue")
            FnAssgnSessValFrmOM()

            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strOMSplValue As String
                strOMSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMSplValue)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Global Toolbar User Control "
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        'Purpose        :   In this event we will handle all the toolbar clicks handled in UserControl
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " Parent Control "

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
#End Region

#Region " Close Control"

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        'Purpose        :   Handles the close buttons if any
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " Toolbar Get It Hidden Control "

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        'Purpose        :   In this event we handle the accesskey binds if any
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " Search Hidden Control "
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        'Purpose    :   In this event we will display the message and will set the focus depends on its occurence.
        Try

            Dim strErrValue As String
            strErrValue = HdnErrMsgvalue.Value

            If strErrValue = "Y" Then

                'Call the save process
                blnAllowOverride = True

                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                'Call FrameWorks Reuse Function for action taken in the Toolbar
                FnToolbarActions(ToolTxt.Value.Trim, True)

                ''re-initailzing value which we have assign to identify whether the user click Yes button for Overrite operation
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If
            'The following will be execute while the user perform events from the page
            If Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Exit Sub
            Else
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    Dim StrEventDetl() As String
                    StrEventDetl = Me.ViewState("IsFromEvent").Split("#")

                    Select Case StrEventDetl.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = StrEventDetl(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = StrEventDetl(0)
                            SetFocus(StrEventDetl(1))
                    End Select
                End If
            End If
            If Me.ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then
                    If Me.FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If blnHasChildPage Then
                            Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            Me.ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If
                FnRetriveFromDs()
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

#Region "Page unload "
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        'Purpose    :This is fired when the page is unloaded. 
        Try
            'Code for clearing all objects
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing 'Clear UI Function object
            StrSeperator = Nothing
            objErr = Nothing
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
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
#Region "Procedure to initialize the entity variable"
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
            'Single Function for Reterving the Screen ID from the Query String Variable
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            'Operation Tag in Query will be initialized to "Z"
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
#End Region

    Private Sub ProcBtnUp()

        Try

            Dim dsChild As New DataSet
            dsChild = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                               FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                               Session("evUsrId"), _
                                               Session("evJobRole") _
                                               )
            If dsChild.Tables.Count > 0 Then
                Dim strTempMnuQuery As String
                Dim strScriptUp As String
                With dsChild.Tables(0).Rows(0)
                    Dim strqureyStr As String = HdnPageQryStrVal.Value
                    Dim strRef As String
                    Dim strMnuType As String
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strRef = FnChkDBNull(.Item("link").Trim, "String")

                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")

                    If strMnuType = "M" Then
                        strTempMnuQuery = strRef
                    Else
                        strTempMnuQuery = strRef _
                                        & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) _
                                        & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) _
                                        & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) _
                                        & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strqureyStr

                End With
                strScriptUp = "<SCRIPT language='javascript'>" & _
                          "FnLinkUp('" & strTempMnuQuery & "')" & _
                          "</SCRIPT>"
                RegisterStartupScript("UpMenu", strScriptUp)

            End If

        Catch ex As Exception
            Throw

        End Try

    End Sub


End Class
