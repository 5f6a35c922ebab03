' Page events, the data set and the control groups of the staff transfer screen.
Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            Me.InitializeComponent()
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strSessionExp As String
            strSessionExp = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strSessionExp)

            If Session("evUsrId") = "" Then
                Dim strLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID
            Dim arrMnuData As String() = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Not arrMnuData(0) = "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = arrMnuData(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()
                Dim xmlCapDoc As New System.Xml.XmlDocument
                xmlCapDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlCapDoc)
                StrXmlCaption = xmlCapDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnCtlSpecTasks("CBOOldHra")
                FnCtlSpecTasks("CBOProbation")
                FnCtlSpecTasks("CBONewHra")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strBtnEvent As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strBtnEvent = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", strBtnEvent, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim objRetVar As Object = FnPageInitFuncs()
                    If objRetVar <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strOnProcessEnd As String
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(ScrId & "PrntTlBarAXN")
                End If
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    Session.Remove(ScrId & "CALLED")
                End If
            End If

            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(Me.ViewState("OMTaskGroup")), False)
            End If

            strOnProcessEnd = "<script language=JavaScript>"
            strOnProcessEnd &= "fnOnProcessEnd();<"
            strOnProcessEnd &= "/script>"
            RegisterStartupScript("OnProcessEnd", strOnProcessEnd)
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("DEmpNo", Type.GetType("System.String"))
                .Add("EmpNo", Type.GetType("System.String"))
                .Add("DOldBrID", Type.GetType("System.String"))
                .Add("OldBrID", Type.GetType("System.String"))
                .Add("DDesig", Type.GetType("System.String"))
                .Add("Desig", Type.GetType("System.String"))
                .Add("OldBasic", Type.GetType("System.Double"))
                .Add("OldHra", Type.GetType("System.String"))
                .Add("OldScal", Type.GetType("System.String"))
                .Add("Grdtransfer_GrdXml", Type.GetType("System.String"))
                .Add("Grdtransfer_TotXml", Type.GetType("System.String"))
                .Add("Grdtransfer_DelRows", Type.GetType("System.String"))
                .Add("Grdtransfer_GridRecCnt", Type.GetType("System.Int32"))
                .Add("DOptype", Type.GetType("System.String"))
                .Add("Optype", Type.GetType("System.String"))
                .Add("SanctionDt", Type.GetType("System.String"))
                .Add("FrmDt", Type.GetType("System.String"))
                .Add("ToDt", Type.GetType("System.String"))
                .Add("NewBrID", Type.GetType("System.String"))
                .Add("DNewDesig", Type.GetType("System.String"))
                .Add("NewDesig", Type.GetType("System.String"))
                .Add("DNewScal", Type.GetType("System.String"))
                .Add("NewScal", Type.GetType("System.String"))
                .Add("Probation", Type.GetType("System.String"))
                .Add("NewHra", Type.GetType("System.String"))
                .Add("NewBasic", Type.GetType("System.Double"))
                .Add("NewEmpno", Type.GetType("System.String"))
                .Add("TransDt", Type.GetType("System.String"))
                .Add("ProbExt", Type.GetType("System.String"))
                .Add("Extmonth", Type.GetType("System.String"))
                .Add("ProbEffDt", Type.GetType("System.String"))
                .Add("RelieveDt", Type.GetType("System.String"))
                .Add("WheRelieve", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("DOldBrID") = DTXTOldBrID.Text.ToString
                .Item("OldBrID") = TXTOldBrID.Text.ToString
                .Item("DDesig") = DTXTDesig.Text.ToString
                .Item("Desig") = TXTDesig.Text.ToString
                .Item("OldBasic") = TTCOldBasic.NumericValue
                .Item("OldHra") = CBOOldHra.SelectedItem.Value.ToString
                .Item("OldScal") = TXTOldScal.Text.ToString
                .Item("Grdtransfer_GrdXml") = GRDGrdtransfer.GetGridXml
                .Item("Grdtransfer_TotXml") = GRDGrdtransfer.GetTotXml
                .Item("Grdtransfer_DelRows") = GRDGrdtransfer.GetDelRows
                .Item("Grdtransfer_GridRecCnt") = GRDGrdtransfer.GetRecCnt
                .Item("DOptype") = DTXTOptype.Text.ToString
                .Item("Optype") = TXTOptype.Text.ToString
                .Item("SanctionDt") = TTDSanctionDt.Text.ToString
                .Item("FrmDt") = TTDFrmDt.Text.ToString
                .Item("ToDt") = TTDToDt.Text.ToString
                .Item("NewBrID") = TXTNewBrID.Text.ToString
                .Item("DNewDesig") = DTXTNewDesig.Text.ToString
                .Item("NewDesig") = TXTNewDesig.Text.ToString
                .Item("DNewScal") = DTXTNewScal.Text.ToString
                .Item("NewScal") = TXTNewScal.Text.ToString
                .Item("Probation") = CBOProbation.SelectedItem.Value.ToString
                .Item("NewHra") = CBONewHra.SelectedItem.Value.ToString
                .Item("NewBasic") = TTCNewBasic.NumericValue
                .Item("NewEmpno") = TXTNewEmpno.Text.ToString
                .Item("TransDt") = TTDTransDt.Text.ToString
                .Item("ProbExt") = CBOProbExt.SelectedItem.Value.ToString
                .Item("Extmonth") = TXTExtmonth.Text.ToString
                .Item("ProbEffDt") = TTDProbEffDt.Text.ToString
                .Item("RelieveDt") = TTDRelieveDt.Text.ToString
                .Item("WheRelieve") = CBOWheRelieve.SelectedItem.Value.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                DTXTOldBrID.Text = FnChkDBNull(.Item("DOldBrID"), "String")
                TXTOldBrID.Text = FnChkDBNull(.Item("OldBrID"), "String")
                DTXTDesig.Text = FnChkDBNull(.Item("DDesig"), "String")
                TXTDesig.Text = FnChkDBNull(.Item("Desig"), "String")
                TTCOldBasic.Text = FnChkDBNull(.Item("OldBasic"), "Double")
                CBOOldHra.ClearSelection()
                CBOOldHra.Items.FindByValue(FnChkDBNull(.Item("OldHra"), "String")).Selected = True
                TXTOldScal.Text = FnChkDBNull(.Item("OldScal"), "String")
                GRDGrdtransfer.GetGridXml = FnChkDBNull(.Item("Grdtransfer_GrdXml"), "String")
                GRDGrdtransfer.GetTotXml = FnChkDBNull(.Item("Grdtransfer_TotXml"), "String")
                GRDGrdtransfer.GetDelRows = FnChkDBNull(.Item("Grdtransfer_DelRows"), "String")
                GRDGrdtransfer.GetRecCnt = FnChkDBNull(.Item("Grdtransfer_GridRecCnt"), "Int32")
                DTXTOptype.Text = FnChkDBNull(.Item("DOptype"), "String")
                TXTOptype.Text = FnChkDBNull(.Item("Optype"), "String")
                TTDSanctionDt.Text = FnChkDBNull(.Item("SanctionDt"), "String")
                TTDFrmDt.Text = FnChkDBNull(.Item("FrmDt"), "String")
                TTDToDt.Text = FnChkDBNull(.Item("ToDt"), "String")
                TXTNewBrID.Text = FnChkDBNull(.Item("NewBrID"), "String")
                DTXTNewDesig.Text = FnChkDBNull(.Item("DNewDesig"), "String")
                TXTNewDesig.Text = FnChkDBNull(.Item("NewDesig"), "String")
                DTXTNewScal.Text = FnChkDBNull(.Item("DNewScal"), "String")
                TXTNewScal.Text = FnChkDBNull(.Item("NewScal"), "String")
                CBOProbation.ClearSelection()
                CBOProbation.Items.FindByValue(FnChkDBNull(.Item("Probation"), "String")).Selected = True
                CBONewHra.ClearSelection()
                CBONewHra.Items.FindByValue(FnChkDBNull(.Item("NewHra"), "String")).Selected = True
                TTCNewBasic.Text = FnChkDBNull(.Item("NewBasic"), "Double")
                TXTNewEmpno.Text = FnChkDBNull(.Item("NewEmpno"), "String")
                TTDTransDt.Text = FnChkDBNull(.Item("TransDt"), "String")
                CBOProbExt.ClearSelection()
                CBOProbExt.Items.FindByValue(FnChkDBNull(.Item("ProbExt"), "String")).Selected = True
                TXTExtmonth.Text = FnChkDBNull(.Item("Extmonth"), "String")
                TTDProbEffDt.Text = FnChkDBNull(.Item("ProbEffDt"), "String")
                TTDRelieveDt.Text = FnChkDBNull(.Item("RelieveDt"), "String")
                CBOWheRelieve.ClearSelection()
                CBOWheRelieve.Items.FindByValue(FnChkDBNull(.Item("WheRelieve"), "String")).Selected = True
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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
            DTXTOldBrID.Text = ""
            TXTOldBrID.Text = ""
            DTXTDesig.Text = ""
            TXTDesig.Text = ""
            TTCOldBasic.Text = ""
            CBOOldHra.ClearSelection()
            TXTOldScal.Text = ""
            GRDGrdtransfer.ClearGrid()
            DTXTOptype.Text = ""
            TXTOptype.Text = ""
            TTDSanctionDt.Text = ""
            TTDFrmDt.Text = ""
            TTDToDt.Text = ""
            TXTNewBrID.Text = ""
            DTXTNewBrID.Text = ""
            DTXTNewDesig.Text = ""
            TXTNewDesig.Text = ""
            DTXTNewScal.Text = ""
            TXTNewScal.Text = ""
            CBOProbation.ClearSelection()
            CBONewHra.ClearSelection()
            TTCNewBasic.Text = ""
            TXTNewEmpno.Text = ""
            DTxtNewEmpno.Text = ""
            TTDTransDt.Text = ""
            CBOProbExt.ClearSelection()
            TXTExtmonth.Text = ""
            TTDProbEffDt.Text = ""
            TTDRelieveDt.Text = ""
            CBOWheRelieve.ClearSelection()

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
            TXTEmpNo.Text = ""
            DTXTEmpNo.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If TXTOldBrID.Enabled Then
                SetFocus("TXTOldBrID")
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
            TXTOldBrID.Enabled = Enabled
            TXTDesig.Enabled = Enabled
            TTCOldBasic.Enabled = Enabled
            CBOOldHra.Enabled = Enabled
            TXTOldScal.Enabled = Enabled
            GRDGrdtransfer.Enabled = Enabled
            btnAddToGRDGrdtransfer.Disabled = Not Enabled
            TXTOptype.Enabled = Enabled
            TTDSanctionDt.Enabled = Enabled
            TTDFrmDt.Enabled = Enabled
            TTDToDt.Enabled = Enabled
            TXTNewBrID.Enabled = Enabled
            TXTNewDesig.Enabled = Enabled
            TXTNewScal.Enabled = Enabled
            CBOProbation.Enabled = Enabled
            CBONewHra.Enabled = Enabled
            TTCNewBasic.Enabled = Enabled
            TXTNewEmpno.Enabled = Enabled
            TTDTransDt.Enabled = Enabled
            CBOProbExt.Enabled = Enabled
            TXTExtmonth.Enabled = Enabled
            TTDProbEffDt.Enabled = Enabled
            TTDRelieveDt.Enabled = Enabled
            CBOWheRelieve.Enabled = Enabled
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
            TXTEmpNo.Enabled = Enabled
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
            TTFTXTEmpNo.Disabled = Not Enabled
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
            TTFTXTOptype.Disabled = Not Enabled
            TTFTXTNewBrID.Disabled = Not Enabled
            TTFTXTNewDesig.Disabled = Not Enabled
            TTFTXTNewScal.Disabled = Not Enabled
            TTFTTCNewBasic.Disabled = Not Enabled
            TTFNewEmpno.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

End Class
