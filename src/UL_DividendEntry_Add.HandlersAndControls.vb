Partial Public Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page

#Region "Page Events"


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Session("evUsrId") = "" Then
                RegisterStartupScript("Login", "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>")
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID

            Dim StrChkMenuErr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If StrChkMenuErr(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrChkMenuErr(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As New XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOCyID, "CY")
                TTBIntAcctTxn.Language = Session("evUsrBrwLang")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrPrntAction As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrPrntAction = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrPrntAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = StrPrntAction
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    If FnPageInitFuncs() <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                FnLoadBsnsOptns()
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
            Dim StrPgIndx As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Session(StrPgIndx & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(StrPgIndx & "PrntTlBarAXN")
                If Session(StrPgIndx & "CALLED") IsNot Nothing Then Session.Remove(StrPgIndx & "CALLED")
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If
            RegisterStartupScript("OnProcessEnd", "<script language=JavaScript>fnOnProcessEnd();</script>")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
                FnCallAppropriation()
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub TXTAcctID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Try
            TXTAcctID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            If FnUIEventRtnFuncs("TXTAcctID", "TextChanged") <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                RegisterStartupScript("TXTAcctID", FnRtnColValue("evOMSplValue"))
            End If
            FnCallAppropriation()
            SetFocus("TXTAcctID")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            If FnUIEventRtnFuncs("btnHidden", "ServerClick") <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                RegisterStartupScript("btnHidden", FnRtnColValue("evOMSplValue"))
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Page Functions"

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnProcess As Boolean = False
            Dim pstrBtnAction As String = HdnErrMsgvalue.Value
            Dim blnIsOverride As Boolean = pstrBtnAction = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions"))
            If blnIsOverride = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"
                Dim StrCurrPageState As String
                StrCurrPageState = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(StrCurrPageState + "EntColl") = Nothing
                Session(StrCurrPageState + "Dsflds") = Nothing
                Exit Sub
            End If

            If Not IsNothing(ViewState("IsFromEvent")) Then
                Dim strValue() As String = ViewState("IsFromEvent").Split("#")
                Select Case strValue.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strValue(0)
                    Case 2
                        ViewState("IsFromEvent") = strValue(0)
                        SetFocus(strValue(1))
                End Select
            End If

            If ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If pstrBtnAction = "N" Then
                            blnProcess = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If
                FnRetriveFromDs()
                If blnProcess Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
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

        Catch exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Function FnInitDataset()
        Try
            Dim dr As DataRow

            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("CHKForIDH", System.Type.GetType("System.String"))
                .Add("BOXML", System.Type.GetType("System.String"))
                .Add("HdrCnt", System.Type.GetType("System.Int32"))
                .Add("TotalXML", System.Type.GetType("System.String"))
                .Add("DeletedRec", System.Type.GetType("System.String"))
                .Add("AppropReq", System.Type.GetType("System.String"))
                .Add("PendingApp", System.Type.GetType("System.String"))
                .Add("ActualApp", System.Type.GetType("System.String"))
                .Add("BusnColumns", System.Type.GetType("System.String"))
                .Add("BusnHdnColumns", System.Type.GetType("System.String"))
                .Add("GetGridRowsCnt", System.Type.GetType("System.Int32"))
                .Add("Oprtn", System.Type.GetType("System.String"))
                .Add("TxnSrc", System.Type.GetType("System.String"))
                .Add("ScrID", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("INT_tInstLdgrHdr")
            dr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dr)
            With dsFlds.Tables("INT_tInstLdgrHdr").Columns
                .Add("DOprID", System.Type.GetType("System.String"))
                .Add("OprID", System.Type.GetType("System.String"))
                .Add("BusnDt", System.Type.GetType("System.String"))
                .Add("InsGrpID", System.Type.GetType("System.Double"))
                .Add("CyID", System.Type.GetType("System.String"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            With dsFlds.Tables("TBLOMTASK").Columns

                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            Dim dr As DataRow
            Dim drSubGrp1 As DataRow
            Dim drSubGrp2 As DataRow
            Dim drSubGrp3 As DataRow
            Dim drSubGrp4 As DataRow
            Dim drSubGrp5 As DataRow

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            drSubGrp1 = dsFlds.Tables("TBLCONTROL").Rows(0)

            drSubGrp1("OprBrID") = HDNOprBrID.Value.ToString
            drSubGrp1("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
            drSubGrp1("BOXML") = TTBIntAcctTxn.GetXML
            drSubGrp1("HdrCnt") = TTBIntAcctTxn.GetHdrCnt
            drSubGrp1("TotalXML") = TTBIntAcctTxn.GetTotalXML
            drSubGrp1("DeletedRec") = TTBIntAcctTxn.GetDeletedRec
            drSubGrp1("AppropReq") = TTBIntAcctTxn.ShowPending
            drSubGrp1("PendingApp") = TTBIntAcctTxn.GetPendingApp
            drSubGrp1("ActualApp") = TTBIntAcctTxn.GetActualApp
            drSubGrp1("BusnColumns") = TTBIntAcctTxn.BusnColumns
            drSubGrp1("BusnHdnColumns") = TTBIntAcctTxn.BusnHdnColumns
            drSubGrp1("GetGridRowsCnt") = TTBIntAcctTxn.GetGridRowsCnt
            drSubGrp1("Oprtn") = HDNOprtn.Value.ToString
            drSubGrp1("TxnSrc") = HDNTxnSrc.Value.ToString
            drSubGrp1("ScrID") = HDNScrID.Value.ToString
            drSubGrp1 = Nothing

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                drSubGrp2 = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drSubGrp2)
            End If
            drSubGrp3 = dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)

            drSubGrp3("DOprID") = DTXTOprID.Text.ToString
            drSubGrp3("OprID") = CType(TXTOprID, TextBox).Text.ToString
            drSubGrp3("BusnDt") = LBLBusnDt.Text.ToString
            drSubGrp3("InsGrpID") = TTNInsGrpID.NumericValue
            drSubGrp3("CyID") = CBOCyID.SelectedItem.Value.ToString
            drSubGrp3("DBrID") = DTXTBrID.Text.ToString
            drSubGrp3("BrID") = CType(TXTBrID, TextBox).Text.ToString
            drSubGrp3("DAcctID") = DTXTAcctID.Text.ToString
            drSubGrp3("AcctID") = CType(TXTAcctID, TextBox).Text.ToString
            drSubGrp3("PrdID") = HDNPrdID.Value.ToString
            drSubGrp3 = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drSubGrp4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSubGrp4)
            End If
            drSubGrp5 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            drSubGrp5("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drSubGrp5("URL") = HDN_URL.Value.ToString
            drSubGrp5("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drSubGrp5("DisableAll") = HDNDisableAll.Value.ToString
            drSubGrp5 = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim drSubGrp1 As DataRow
            Dim drSubGrp2 As DataRow
            Dim drSubGrp3 As DataRow
            Dim drSubGrp4 As DataRow
            Dim drSubGrp5 As DataRow

            Dim dr As DataRow

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drSubGrp1 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drSubGrp1)
            End If
            dr = dsFlds.Tables("TBLCONTROL").Rows(0)
            HDNOprBrID.Value = FnChkDBNull(dr("OprBrID"), "String")
            FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(dr("CHKForIDH"), "String"))
            TTBIntAcctTxn.GetXML = FnChkDBNull(dr("BOXML"), "String")
            TTBIntAcctTxn.GetHdrCnt = FnChkDBNull(dr("HdrCnt"), "Int32")
            TTBIntAcctTxn.GetTotalXML = FnChkDBNull(dr("TotalXML"), "String")
            TTBIntAcctTxn.GetDeletedRec = FnChkDBNull(dr("DeletedRec"), "String")
            TTBIntAcctTxn.ShowPending = FnChkDBNull(dr("AppropReq"), "String")
            TTBIntAcctTxn.GetPendingApp = FnChkDBNull(dr("PendingApp"), "String")
            TTBIntAcctTxn.GetActualApp = FnChkDBNull(dr("ActualApp"), "String")
            TTBIntAcctTxn.BusnColumns = FnChkDBNull(dr("BusnColumns"), "String")
            TTBIntAcctTxn.BusnHdnColumns = FnChkDBNull(dr("BusnHdnColumns"), "String")
            TTBIntAcctTxn.GetGridRowsCnt = FnChkDBNull(dr("GetGridRowsCnt"), "Int32")
            HDNOprtn.Value = FnChkDBNull(dr("Oprtn"), "String")
            HDNTxnSrc.Value = FnChkDBNull(dr("TxnSrc"), "String")
            HDNScrID.Value = FnChkDBNull(dr("ScrID"), "String")
            dr = Nothing

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                drSubGrp2 = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drSubGrp2)
            End If
            drSubGrp3 = dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
            DTXTOprID.Text = FnChkDBNull(drSubGrp3("DOprID"), "String")
            CType(TXTOprID, TextBox).Text = FnChkDBNull(drSubGrp3("OprID"), "String")
            LBLBusnDt.Text = FnChkDBNull(drSubGrp3("BusnDt"), "String")
            CType(TTNInsGrpID, TextBox).Text = FnChkDBNull(drSubGrp3("InsGrpID"), "Double")
            CBOCyID.ClearSelection()
            If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(drSubGrp3("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(drSubGrp3("CyID"), "String")).Selected = True
            DTXTBrID.Text = FnChkDBNull(drSubGrp3("DBrID"), "String")
            CType(TXTBrID, TextBox).Text = FnChkDBNull(drSubGrp3("BrID"), "String")
            DTXTAcctID.Text = FnChkDBNull(drSubGrp3("DAcctID"), "String")
            CType(TXTAcctID, TextBox).Text = FnChkDBNull(drSubGrp3("AcctID"), "String")
            HDNPrdID.Value = FnChkDBNull(drSubGrp3("PrdID"), "String")
            drSubGrp3 = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drSubGrp4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSubGrp4)
            End If
            drSubGrp5 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(drSubGrp5("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(drSubGrp5("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(drSubGrp5("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(drSubGrp5("DisableAll"), "String")
            drSubGrp5 = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""
            CType(TXTAcctID, TextBox).Text = ""

            If ToolTxt.Value.Trim <> "N" Then
                TTBIntAcctTxn.Clear()
            End If

            HDNOprtn.Value = ""
            HDNTxnSrc.Value = ""
            HDNScrID.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = ""
            CType(TXTOprID, TextBox).Text = ""
            CType(TTNInsGrpID, TextBox).Text = ""

        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            Else
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CBOCyID.Enabled = Enabled

            CType(TXTBrID, TextBox).Enabled = Enabled
            CType(TXTAcctID, TextBox).Enabled = Enabled

            TTBIntAcctTxn.Enabled = Enabled
            If (((ToolTxt.Value.Trim = "U") Or (ToolTxt.Value.Trim = "H")) Or (ToolTxt.Value.Trim = "V")) Then
                TTBIntAcctTxn.EnableGrid = True
            Else
                TTBIntAcctTxn.EnableGrid = Enabled
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CHKCHKForIDH.Enabled = Enabled
            CType(TXTOprID, TextBox).Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            CType(TTNInsGrpID, TextBox).Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled
            TTFTTNInsGrpID.Attributes.Remove("Class")
            TTFTXTOprID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTTNInsGrpID.Attributes.Add("Class", "find")
                TTFTXTOprID.Attributes.Add("Class", "find")
            Else
                TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
                TTFTXTOprID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function

    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnDeleteValues = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetDraftValues = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetHistoryValues = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetUnauthorised = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
