''' <summary>
''' The page events and button handlers of the mobile number update, and the functions its other files
''' call: save, DBNull check, task groups, captions, control tasks and toolbar change.
''' </summary>
Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

    ''' <summary>Reply of the middle tier: element 0 the header (result code), element 1 the details.</summary>
    Private Enum InquiryTransfrtn
        PackageHdr = 1
    End Enum

    Private Enum NetworkTransfrtn
        PackageDtls = 2
    End Enum

    ''' <summary>Positions in HdnPageQryStrVal (MID|SCR|MPT|ACR).</summary>
    Private Enum ManageQueryString
        PageName = 2
    End Enum

#Region "Page Events"

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrSession As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrSession)
            If Session("evUsrId") = "" Then
                RegisterStartupScript("Login", "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>")
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Not IsPostBack Then
                IsChildPage = (Request.QueryString("CHILD") = "YES")
                ViewState("IsChildPage") = IsChildPage
                Dim StrPrvsVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = IIf(Request.QueryString("MID") <> "", Request.QueryString("MID"), FnRetPageHdnVal(StrPrvsVal, 1)) & "|" & _
                    IIf(Request.QueryString("SCR") <> "", Request.QueryString("SCR"), FnRetPageHdnVal(StrPrvsVal, 2)) & "|" & _
                    IIf(Request.QueryString("MPT") <> "", Request.QueryString("MPT"), FnRetPageHdnVal(StrPrvsVal, 3)) & "|" & _
                    IIf(Request.QueryString("ACR") <> "", Request.QueryString("ACR"), FnRetPageHdnVal(StrPrvsVal, 4))
                If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID
            Dim ArrRtn() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If ArrRtn(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ArrRtn(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If ViewState("DoLdCMenu") = "Y" Then ProcChildMenu(ToolTxt.Value.Trim)
            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                FnInitDataset()
                procInitEntVar()
                ProcAsgnEntValues()
                Dim xmlCaption As New System.Xml.XmlDocument
                xmlCaption.LoadXml(FnXMLforCaption())
                ProcAsgnValToCaptn(xmlCaption)
                StrXmlCaption = xmlCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                If Session("BtnTriggered") = "btnGetIt" Then Session.Remove("BtnTriggered")
                If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                If FnPageInitFuncs() <> "-1" Then
                    ViewState("IsFromPostBack") = "True"
                    FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                    Exit Sub
                End If
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                FnChangeToPreTBAction()
            Else
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetDsfldsFrmSession()
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            RegisterStartupScript("OnProcessEnd", "<script language=JavaScript>fnOnProcessEnd();</script>")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objOMan = Nothing
        dsFlds = Nothing
        ColnEntVar = Nothing
    End Sub

#End Region

#Region "Button Events"

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        ProcUIEvent("btnHidden", "ServerClick")
    End Sub

    ''' <summary>The new mobile number goes with the customer's record (column MobNo) as a change for approval.</summary>
    Private Sub upt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt.Click
        If Not dsFlds.Tables("CUS_tCusMst").Columns.Contains("MobNo") Then dsFlds.Tables("CUS_tCusMst").Columns.Add("MobNo", GetType(String))
        dsFlds.Tables("CUS_tCusMst").Rows(0)("MobNo") = TXTMobNo.Text.Trim
        ProcUIEvent("upt", "Click")
    End Sub

    Private Sub ProcUIEvent(ByVal CtlName As String, ByVal EventName As String)
        Try
            If FnUIEventRtnFuncs(CtlName, EventName) <> "-1" Then
                ViewState("IsFromEvent") = "True#" & CtlName
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then FnShowMsgPage(ToolTxt.Value.Trim(), False)
            If FnRtnColValue("evOMSplValue") <> "" Then RegisterStartupScript(CtlName, FnRtnColValue("evOMSplValue"))
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnChildMnu_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Dim StrArgs() As String = Split(HDNCommon.Value, "|")
            For IntI As Integer = 0 To StrArgs.Length - 1
                StrArgs(IntI) = "'" & System.Web.HttpUtility.JavaScriptStringEncode(StrArgs(IntI)) & "'"
            Next
            HDNCommon.Value = ""
            RegisterStartupScript("OpenChildPage", "<SCRIPT language='javascript'>FnOpenWindow(" & Join(StrArgs, ",") & ")</SCRIPT>")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            If HdnErrMsgvalue.Value = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                ViewState("IsFromPostBack") = "False"
                Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "EntColl") = Nothing
                Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds") = Nothing
            ElseIf Left(ViewState("IsFromEvent"), 4) = "True" Then
                ViewState("IsFromEvent") = "False"
            Else
                FnRetriveFromDs()
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Page Functions"

    Public Function FnSaveValues()
        Dim StrResArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrResArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrResArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrResArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrTaskGroups As String = ""
            For Each DrTask As DataRow In dsFlds.Tables("TBLOMTASK").Rows
                If FnChkDBNull(DrTask("CTLID"), "String") <> "" Then
                    StrTaskGroups &= "FnTaskGroupsProp('" & FnChkDBNull(DrTask("CTLID"), "String") & "','" & LCase(FnChkDBNull(DrTask("ENABLE"), "String")) & "','" & LCase(FnChkDBNull(DrTask("VISIBLE"), "String")) & "','" & _
                        LCase(FnChkDBNull(DrTask("READONLY"), "String")) & "','" & LCase(FnChkDBNull(DrTask("ROWHIDE"), "String")) & "','" & LCase(FnChkDBNull(DrTask("CLEARCTL"), "String")) & "')" & vbCrLf
                    If FnChkDBNull(DrTask("FOCUSTOCTRL"), "String") <> "" Then ViewState("FocusToCtrl") = FnChkDBNull(DrTask("FOCUSTOCTRL"), "String")
                End If
            Next
            If StrTaskGroups <> "" Then
                ViewState("OMTaskGroup") = StrTaskGroups
                ProcRegStartOMTask(StrTaskGroups, IsStartupScriptRegistered("OMTask"))
                If ViewState("FocusToCtrl") <> Nothing Then SetFocus(CStr(ViewState("FocusToCtrl")))
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            If ResValue <> Nothing Then
                Dim nd As System.Xml.XmlNode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlCaption")
                If Not IsNothing(nd) Then
                    nd.InnerText = ResValue
                    Return ResValue
                End If
            End If
            Return strCaptn
        Catch
            Throw
        End Try
    End Function

    ''' <summary>The page has no control that a task loads, so no task name selects one.</summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Return Nothing
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim StrChk() As String
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrChk = Split(HdnDynTlBrChange.Value, "#")
                    If StrChk(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            ElseIf ViewState("DynTlBar") <> "" Then
                StrChk = Split(ViewState("DynTlBar"), "#")
                If StrChk(0) = ToolTxt.Value Then
                    HdnDynTlBrChange.Value = ViewState("DynTlBar")
                    ViewState("DynTlBar") = ""
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
