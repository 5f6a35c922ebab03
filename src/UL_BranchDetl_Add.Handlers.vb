Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI
Imports System.Data
Imports Microsoft.VisualBasic

Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

#Region " Declarations "

    'For Child Page
    'For Child Page


#End Region

#Region " Page_Events "

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        'WHEN THE PAGE IS REFRESHED/SUBMITTED THESE LINES ARE EXECUTED
        Try
            Dim StrScript As String
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '----------------- Toolbar Action Handling -----------------
            If IsPostBack = False Then
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If
            '----------------------------------------------------------
            If IsStartupScriptRegistered("ExecuteTask") = False Then
                FnExecuteTask(True)
            End If

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If


            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();" & "<" & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        'BU Source 18DC000044 - Raised to rectify toolbar operations issue raised in UntiPack3 Change Request.
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
            'BU Source 18DC000044.
        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objStatus As Object
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objStatus = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objStatus <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage((ToolTxt.Value.Trim), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            '--- Entity Intialisation if required even when Actiontag=Retrive
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim splScript As String
                splScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", splScript)
            End If

        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                '-----GHU is cancelled
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                Call FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnGBMsgFlag As Boolean = False
            Dim strMsgTypeRes As String

            Dim arrHTMLStr() As String

            strMsgTypeRes = HdnErrMsgvalue.Value

            '-------- Checking for error override by the user
            If strMsgTypeRes = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                Me.blnAllowOverride = True
                Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)                         '--- Change the operation tag based on the Toolbar action.
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            '---------- After Error
            'BuSource#05DC000227-Added to make Save-Next End to End Functionality.
            If (ViewState("IsFromPostBack") = "True") Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"

                Dim strScrId As String
                strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strScrId & "EntColl") = Nothing
                Session(strScrId & "Dsflds") = Nothing
                Exit Sub
            End If


            If Not IsNothing(ViewState("IsFromEvent")) Then
                arrHTMLStr = ViewState("IsFromEvent").Split("#")
                Select Case arrHTMLStr.Length
                    Case 0
                        'If no # is found then state the page is from postback
                        ViewState("IsFromEvent") = "False"
                    Case 1 'only one part we know the other is the value
                        ViewState("IsFromEvent") = arrHTMLStr(0)
                    Case 2 'as expected. 
                        ViewState("IsFromEvent") = arrHTMLStr(0)
                        SetFocus(arrHTMLStr(1))
                End Select
            End If

            'If from event then we shouldn't process Success mode.
            If (ViewState("IsFromEvent") <> "True") Then

                '-----------------------------------------------------------------------------------------------------------
                '---If strMsgTypeRes=N then the data is not written to the business object, it means the data is wrong,so 
                '---go back to modify/insert state, if there is a processing status message then don't write to BO
                '---at any rate don't go to the success state until and unless strMsgTypeRes=Y
                '-----------------------------------------------------------------------------------------------------------
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If strMsgTypeRes = "N" Then
                            blnGBMsgFlag = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If

                FnRetriveFromDs()

                If blnGBMsgFlag Then
                    Me.ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                Else
                    If StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)                         '--- Change the operation tag based on the Toolbar action.
                        Me.FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                End If

                Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ToolTxt.Value = Me.ViewState("PreTBAction")
                Me.FnRecModifyStatus(True)
                FnChangeToPreTBAction()

            Else
                ViewState("IsFromEvent") = "False"
            End If

        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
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

            'For Child Page
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
            'For Child Page

        Catch ExcepObj As Exception
            ExceptionManager.Publish(ExcepObj)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExcepObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Custom Procedure"

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)         'To Hold Entire Context Parameter Collection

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
            '----- Items 18 and 19 are used in OM

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            '----- End of OM 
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

        Dim strHdnPageQryStrVal As String

        Dim dsNode As DataSet

        Dim strLink As String
        Dim strFinalLink As String
        Dim strMnuType As String
        Dim strScript As String

        Try
            dsNode = New DataSet
            'Call Up Menu FW
            dsNode = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsNode.Tables.Count > 0 Then
                With dsNode.Tables(0).Rows(0)
                    strHdnPageQryStrVal = HdnPageQryStrVal.Value
                    'Recreate the Page Header Values
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strLink = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")

                    '-----------------------------------------------------------------------------------------
                    '----- For S-Ticket,if the page is in popup the link is to be opened in the popup itself
                    '----- So the child page is also in the same page, in Xml the parent menu is always 'M'
                    '-----------------------------------------------------------------------------------------
                    If strMnuType = "M" Then
                        strFinalLink = strLink
                    Else
                        strFinalLink = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    'Restore the original Header Value
                    HdnPageQryStrVal.Value = strHdnPageQryStrVal
                End With

                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & strFinalLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
