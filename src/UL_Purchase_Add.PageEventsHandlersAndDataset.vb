Partial Class UL_Purchase_Add
    Inherits System.Web.UI.Page

#Region "Page events"

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strscript As String
        Dim ScrTypeArr() As String
        Try
            strscript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strscript)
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
            ScrTypeArr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If ScrTypeArr(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ScrTypeArr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim xmldocCaption As New System.Xml.XmlDocument
                xmldocCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmldocCaption)
                StrXmlCaption = xmldocCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOAssetType, "ASSET")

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
                        Dim StrPrntTlBarAXN As String
                        StrPrntTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrPrntTlBarAXN = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrPrntTlBarAXN, False)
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

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim PageInitFunRtnErr
                    PageInitFunRtnErr = FnPageInitFuncs()
                    If PageInitFunRtnErr <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            HDNDate.Value = Session("evBusnsDt")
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
        Dim StrScript As String
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(strScrId & "PrntTlBarAXN")
                If Not Session(strScrId & "CALLED") Is Nothing Then Session.Remove(strScrId & "CALLED")
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            StrScript = "<script language=JavaScript>fnOnProcessEnd();</script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Hidden buttons"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim RetVal
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            RetVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If RetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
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

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Data set"

    ''' <summary>The page's data set: its fields in TBLCONTROL, the hidden values in TBLCONTROLDEF, the OM's control tasks in TBLOMTASK.</summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            For Each StrCol As String In New String() {"DBrID", "BrID", "OprBrId", "DPrdID", "PrdID", "DAccountID", "AccountID", "AssetDesc",
                    "DAssetSubCategory", "AssetSubCategory", "HardDiskCapacity", "RamCapacity", "Speed", "DSellerCode", "SellerCode", "AssetType",
                    "InvoiceNo", "InvoiceDate", "DateOfPurchase", "DateOfInstall", "Qty", "PriceForQty", "TotalPrice", "BasePrice",
                    "CGSTAmount", "CGSTpercentage", "SGSTAmount", "SGSTpercentage", "UTGSTAmount", "UTGSTpercentage", "IGSTAmount", "IGSTpercentage",
                    "TDSAmount", "TDSpercentage", "OnNumberOf", "DServiceProvider", "ServiceProvider", "GuranteePeriod", "GuranteeExpDate", "PolicyNo",
                    "DateOfInsurance", "DateOfExpiry", "InsuranceCompanyValue", "InsuranceValue", "PremiumPaid", "ProvForDepre", "ClosureMode",
                    "ClosureDate", "DOldAcctLink", "OldAcctLink", "SplRmk1", "SplRmk2", "Category"}
                dsFlds.Tables("TBLCONTROL").Columns.Add(StrCol, Type.GetType("System.String"))
            Next

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            For Each StrCol As String In New String() {"HDU_PK_ID", "URL", "DynTlBrChange", "DisableAll"}
                dsFlds.Tables("TBLCONTROLDEF").Columns.Add(StrCol, Type.GetType("System.String"))
            Next

            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            For Each StrCol As String In New String() {"CTLID", "ENABLE", "VISIBLE", "READONLY", "ROWHIDE", "CLEARCTL", "FOCUSTOCTRL"}
                dsFlds.Tables("TBLOMTASK").Columns.Add(StrCol, Type.GetType("System.String"))
            Next
        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            Dim orowRO As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)
            orowRO("DBrID") = DTXTBrID.Text.ToString
            orowRO("BrID") = TXTBrID.Text.ToString
            orowRO("OprBrId") = HDNOprBrId.Value.ToString
            orowRO("DPrdID") = DTXTPrdID.Text.ToString
            orowRO("PrdID") = TXTPrdID.Text.ToString
            orowRO("DAccountID") = DTXTAccountID.Text.ToString
            orowRO("AccountID") = TXTAccountID.Text.ToString
            orowRO("AssetDesc") = TXTAssetDesc.Text.ToString
            orowRO("DAssetSubCategory") = DTXTAssetSubCategory.Text.ToString
            orowRO("AssetSubCategory") = TXTAssetSubCategory.Text.ToString
            orowRO("HardDiskCapacity") = TXTHardDiskCapacity.Text.ToString
            orowRO("RamCapacity") = TXTRamCapacity.Text.ToString
            orowRO("Speed") = TXTSpeed.Text.ToString
            orowRO("DSellerCode") = DTXTSellerCode.Text.ToString
            orowRO("SellerCode") = TXTSellerCode.Text.ToString
            orowRO("AssetType") = CBOAssetType.SelectedValue
            orowRO("InvoiceNo") = TXTInvoiceNo.Text.ToString
            orowRO("InvoiceDate") = TTDInvoiceDate.Text.ToString
            orowRO("DateOfPurchase") = TTDDateOfPurchase.Text.ToString
            orowRO("DateOfInstall") = TTDDateOfInstall.Text.ToString
            orowRO("Qty") = TXTQty.Text.ToString
            orowRO("PriceForQty") = TXTPriceForQty.Text.ToString
            orowRO("TotalPrice") = TXTTotalPrice.Text.ToString
            orowRO("BasePrice") = TXTBasePrice.Text.ToString
            orowRO("CGSTAmount") = TXTCGST.Text.ToString
            orowRO("CGSTpercentage") = TXTCGSTPer.Text.ToString
            orowRO("SGSTAmount") = TXTSGST.Text.ToString
            orowRO("SGSTpercentage") = TXTSGSTPer.Text.ToString
            orowRO("UTGSTAmount") = TXTUTGST.Text.ToString
            orowRO("UTGSTpercentage") = TXTUTGSTPer.Text.ToString
            orowRO("IGSTAmount") = TXTIGST.Text.ToString
            orowRO("IGSTpercentage") = TXTIGSTPer.Text.ToString
            orowRO("TDSAmount") = TXTTDS.Text.ToString
            orowRO("TDSpercentage") = TXTTDSTPer.Text.ToString
            orowRO("OnNumberOf") = TXTNumber.Text.ToString
            orowRO("DServiceProvider") = DTXTServiceProvider.Text.ToString
            orowRO("ServiceProvider") = TXTServiceProvider.Text.ToString
            orowRO("GuranteePeriod") = TXTGuranteePeriod.Text.ToString
            orowRO("GuranteeExpDate") = TTDGuranteeExpDate.Text.ToString
            orowRO("PolicyNo") = TxtPolicyNo.Text.ToString
            orowRO("DateOfInsurance") = TTDDateOfInsurance.Text.ToString
            orowRO("DateOfExpiry") = TTDDateOfExpiry.Text.ToString
            orowRO("InsuranceCompanyValue") = TxtInsuranceCompanyValue.Text.ToString
            orowRO("InsuranceValue") = TxtInsuranceValue.Text.ToString
            orowRO("PremiumPaid") = TxtPremiumPaid.Text.ToString
            orowRO("ProvForDepre") = TXTProvForDepre.Text.ToString
            orowRO("ClosureMode") = TXTClosureMode.Text.ToString
            orowRO("ClosureDate") = TTDClosureDate.Text.ToString
            orowRO("DOldAcctLink") = DTXTOldAcctLink.Text.ToString
            orowRO("OldAcctLink") = TXTOldAcctLink.Text.ToString
            orowRO("SplRmk1") = objEncoder.Encode(MULSplRmk1.Text.ToString())
            orowRO("SplRmk2") = objEncoder.Encode(MULSplRmk2.Text.ToString())
            orowRO("Category") = cboCategory.SelectedValue

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            orowRO("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            orowRO("URL") = HDN_URL.Value.ToString
            orowRO("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
            orowRO("DisableAll") = HDNDisableAll.Value.ToString

            If dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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

            Dim orowRO As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)
            DTXTBrID.Text = CStr(FnChkDBNull(orowRO("DBrID"), "String"))
            TXTBrID.Text = CStr(FnChkDBNull(orowRO("BrID"), "String"))
            HDNOprBrId.Value = CStr(FnChkDBNull(orowRO("OprBrId"), "String"))
            DTXTPrdID.Text = CStr(FnChkDBNull(orowRO("DPrdID"), "String"))
            TXTPrdID.Text = CStr(FnChkDBNull(orowRO("PrdID"), "String"))
            DTXTAccountID.Text = CStr(FnChkDBNull(orowRO("DAccountID"), "String"))
            TXTAccountID.Text = CStr(FnChkDBNull(orowRO("AccountID"), "String"))
            TXTAssetDesc.Text = CStr(FnChkDBNull(orowRO("AssetDesc"), "String"))
            DTXTAssetSubCategory.Text = CStr(FnChkDBNull(orowRO("DAssetSubCategory"), "String"))
            TXTAssetSubCategory.Text = CStr(FnChkDBNull(orowRO("AssetSubCategory"), "String"))
            TXTHardDiskCapacity.Text = CStr(FnChkDBNull(orowRO("HardDiskCapacity"), "String"))
            TXTRamCapacity.Text = CStr(FnChkDBNull(orowRO("RamCapacity"), "String"))
            TXTSpeed.Text = CStr(FnChkDBNull(orowRO("Speed"), "String"))
            DTXTSellerCode.Text = CStr(FnChkDBNull(orowRO("DSellerCode"), "String"))
            TXTSellerCode.Text = CStr(FnChkDBNull(orowRO("SellerCode"), "String"))
            CBOAssetType.ClearSelection()
            CBOAssetType.Items.FindByValue(CStr(FnChkDBNull(orowRO("AssetType"), "String"))).Selected = True
            TXTInvoiceNo.Text = CStr(FnChkDBNull(orowRO("InvoiceNo"), "String"))
            TTDInvoiceDate.Text = CStr(FnChkDBNull(orowRO("InvoiceDate"), "String"))
            TTDDateOfPurchase.Text = CStr(FnChkDBNull(orowRO("DateOfPurchase"), "String"))
            TTDDateOfInstall.Text = CStr(FnChkDBNull(orowRO("DateOfInstall"), "String"))
            TXTQty.Text = CStr(FnChkDBNull(orowRO("Qty"), "String"))
            TXTPriceForQty.Text = CStr(FnChkDBNull(orowRO("PriceForQty"), "String"))
            TXTTotalPrice.Text = CStr(FnChkDBNull(orowRO("TotalPrice"), "String"))
            TXTBasePrice.Text = CStr(FnChkDBNull(orowRO("BasePrice"), "String"))
            TXTCGST.Text = CStr(FnChkDBNull(orowRO("CGSTAmount"), "String"))
            TXTCGSTPer.Text = CStr(FnChkDBNull(orowRO("CGSTpercentage"), "String"))
            TXTSGST.Text = CStr(FnChkDBNull(orowRO("SGSTAmount"), "String"))
            TXTSGSTPer.Text = CStr(FnChkDBNull(orowRO("SGSTpercentage"), "String"))
            TXTUTGST.Text = CStr(FnChkDBNull(orowRO("UTGSTAmount"), "String"))
            TXTUTGSTPer.Text = CStr(FnChkDBNull(orowRO("UTGSTpercentage"), "String"))
            TXTIGST.Text = CStr(FnChkDBNull(orowRO("IGSTAmount"), "String"))
            TXTIGSTPer.Text = CStr(FnChkDBNull(orowRO("IGSTpercentage"), "String"))
            TXTTDS.Text = CStr(FnChkDBNull(orowRO("TDSAmount"), "String"))
            TXTTDSTPer.Text = CStr(FnChkDBNull(orowRO("TDSpercentage"), "String"))
            TXTNumber.Text = CStr(FnChkDBNull(orowRO("OnNumberOf"), "String"))
            DTXTServiceProvider.Text = CStr(FnChkDBNull(orowRO("DServiceProvider"), "String"))
            TXTServiceProvider.Text = CStr(FnChkDBNull(orowRO("ServiceProvider"), "String"))
            TXTGuranteePeriod.Text = CStr(FnChkDBNull(orowRO("GuranteePeriod"), "String"))
            TTDGuranteeExpDate.Text = CStr(FnChkDBNull(orowRO("GuranteeExpDate"), "String"))
            TxtPolicyNo.Text = CStr(FnChkDBNull(orowRO("PolicyNo"), "String"))
            TTDDateOfInsurance.Text = CStr(FnChkDBNull(orowRO("DateOfInsurance"), "String"))
            TTDDateOfExpiry.Text = CStr(FnChkDBNull(orowRO("DateOfExpiry"), "String"))
            TxtInsuranceCompanyValue.Text = CStr(FnChkDBNull(orowRO("InsuranceCompanyValue"), "String"))
            TxtInsuranceValue.Text = CStr(FnChkDBNull(orowRO("InsuranceValue"), "String"))
            TxtPremiumPaid.Text = CStr(FnChkDBNull(orowRO("PremiumPaid"), "String"))
            TXTProvForDepre.Text = CStr(FnChkDBNull(orowRO("ProvForDepre"), "String"))
            TXTClosureMode.Text = CStr(FnChkDBNull(orowRO("ClosureMode"), "String"))
            TTDClosureDate.Text = CStr(FnChkDBNull(orowRO("ClosureDate"), "String"))
            DTXTOldAcctLink.Text = CStr(FnChkDBNull(orowRO("DOldAcctLink"), "String"))
            TXTOldAcctLink.Text = CStr(FnChkDBNull(orowRO("OldAcctLink"), "String"))
            MULSplRmk1.Text = objEncoder.Decode(CStr(FnChkDBNull(orowRO("SplRmk1"), "String")))
            MULSplRmk2.Text = objEncoder.Decode(CStr(FnChkDBNull(orowRO("SplRmk2"), "String")))
            ' The category list has items only where the product fills it; a value it lacks selects none.
            cboCategory.ClearSelection()
            If Not cboCategory.Items.FindByValue(CStr(FnChkDBNull(orowRO("Category"), "String"))) Is Nothing Then
                cboCategory.Items.FindByValue(CStr(FnChkDBNull(orowRO("Category"), "String"))).Selected = True
            End If

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(orowRO("HDU_PK_ID"), "String"))
            HDN_URL.Value = CStr(FnChkDBNull(orowRO("URL"), "String"))
            HDNDynTlBrChange.Value = CStr(FnChkDBNull(orowRO("DynTlBrChange"), "String"))
            HDNDisableAll.Value = CStr(FnChkDBNull(orowRO("DisableAll"), "String"))

            If dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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

#End Region

End Class
