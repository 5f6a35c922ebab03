Partial Public Class UL_Purchase_View
    Inherits System.Web.UI.Page

#Region "Declarations"

    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AssetDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_GuranteeDetails As System.Web.UI.WebControls.Label
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim dsXML As New DataSet
    Dim StrXmlCaption As String
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim ObjOmMgr As New OM_MainPage
    Dim StrOpenPageName As String = "UL_Purchase_View.aspx"

#End Region

#Region "Page events"

    ''' <summary>Opened from the menu the page starts empty; opened by V (its own or the purchase screen's
    ''' tag kept in the session) it shows the record read-only.</summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ScrTypeArr() As String
        Try
            RegisterStartupScript("SessionExp", "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>")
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
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ScrTypeArr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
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
                ElseIf Session("BtnTriggered") = "btnGetIt" Then
                    Session.Remove("BtnTriggered")
                    FnGetItAction()
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        FnInitDataset()
                        FnRetSessionVar()
                    ElseIf ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                        ProcCancelAction()
                    End If
                    If FnPageInitFuncs() <> "-1" Then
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
            If Not IsPostBack Then
                Session.Remove(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                Session.Remove(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "CALLED")
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            RegisterStartupScript("OnProcessEnd", "<script language=JavaScript>fnOnProcessEnd();</script>")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim(), False)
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

#End Region

#Region "Data set and controls"

    ''' <summary>The purchase record's fields that this page shows, named as the purchase screen names them.</summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            For Each StrCol As String In New String() {"DBrID", "BrID", "OprBrId", "DPrdID", "PrdID", "DAccountID", "AccountID", "AssetDesc",
                    "DSellerCode", "SellerCode", "AssetType", "InvoiceNo", "DateOfPurchase", "DateOfInstall", "Qty", "PriceForQty", "TotalPrice",
                    "ServiceProvider", "GuranteePeriod", "GuranteeExpDate", "ProvForDepre", "ClosureMode", "ClosureDate", "SplRmk1", "SplRmk2"}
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
            orowRO("OprBrId") = HDNOprBrID.Value.ToString
            orowRO("DPrdID") = DTXTPrdID.Text.ToString
            orowRO("PrdID") = TXTPrdID.Text.ToString
            orowRO("DAccountID") = DTXTAccountID.Text.ToString
            orowRO("AccountID") = TXTAccountID.Text.ToString
            orowRO("AssetDesc") = TXTAssetDesc.Text.ToString
            orowRO("DSellerCode") = DTXTSellerCode.Text.ToString
            orowRO("SellerCode") = TXTSellerCode.Text.ToString
            orowRO("AssetType") = CBOAssetType.SelectedValue
            orowRO("InvoiceNo") = TXTInvoiceNo.Text.ToString
            orowRO("DateOfPurchase") = TXTDateOfPurchase.Text.ToString
            orowRO("DateOfInstall") = TXTDateOfInstall.Text.ToString
            orowRO("Qty") = TXTQty.Text.ToString
            orowRO("PriceForQty") = TXTPriceForQty.Text.ToString
            orowRO("TotalPrice") = TXTTotalPrice.Text.ToString
            orowRO("ServiceProvider") = TXTServiceProvider.Text.ToString
            orowRO("GuranteePeriod") = TXTGuranteePeriod.Text.ToString
            orowRO("GuranteeExpDate") = TXTGuranteeExpDate.Text.ToString
            orowRO("ProvForDepre") = TXTProvForDepre.Text.ToString
            orowRO("ClosureMode") = TXTClosureMode.Text.ToString
            orowRO("ClosureDate") = TXTClosureDate.Text.ToString
            orowRO("SplRmk1") = New WELNONOFRW.FRW.TTDeveloper.Encoder().Encode(MULSplRmk1.Text.ToString())
            orowRO("SplRmk2") = New WELNONOFRW.FRW.TTDeveloper.Encoder().Encode(MULSplRmk2.Text.ToString())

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
            HDNOprBrID.Value = CStr(FnChkDBNull(orowRO("OprBrId"), "String"))
            DTXTPrdID.Text = CStr(FnChkDBNull(orowRO("DPrdID"), "String"))
            TXTPrdID.Text = CStr(FnChkDBNull(orowRO("PrdID"), "String"))
            DTXTAccountID.Text = CStr(FnChkDBNull(orowRO("DAccountID"), "String"))
            TXTAccountID.Text = CStr(FnChkDBNull(orowRO("AccountID"), "String"))
            TXTAssetDesc.Text = CStr(FnChkDBNull(orowRO("AssetDesc"), "String"))
            DTXTSellerCode.Text = CStr(FnChkDBNull(orowRO("DSellerCode"), "String"))
            TXTSellerCode.Text = CStr(FnChkDBNull(orowRO("SellerCode"), "String"))
            CBOAssetType.ClearSelection()
            CBOAssetType.Items.FindByValue(CStr(FnChkDBNull(orowRO("AssetType"), "String"))).Selected = True
            TXTInvoiceNo.Text = CStr(FnChkDBNull(orowRO("InvoiceNo"), "String"))
            TXTDateOfPurchase.Text = CStr(FnChkDBNull(orowRO("DateOfPurchase"), "String"))
            TXTDateOfInstall.Text = CStr(FnChkDBNull(orowRO("DateOfInstall"), "String"))
            TXTQty.Text = CStr(FnChkDBNull(orowRO("Qty"), "String"))
            TXTPriceForQty.Text = CStr(FnChkDBNull(orowRO("PriceForQty"), "String"))
            TXTTotalPrice.Text = CStr(FnChkDBNull(orowRO("TotalPrice"), "String"))
            TXTServiceProvider.Text = CStr(FnChkDBNull(orowRO("ServiceProvider"), "String"))
            TXTGuranteePeriod.Text = CStr(FnChkDBNull(orowRO("GuranteePeriod"), "String"))
            TXTGuranteeExpDate.Text = CStr(FnChkDBNull(orowRO("GuranteeExpDate"), "String"))
            TXTProvForDepre.Text = CStr(FnChkDBNull(orowRO("ProvForDepre"), "String"))
            TXTClosureMode.Text = CStr(FnChkDBNull(orowRO("ClosureMode"), "String"))
            TXTClosureDate.Text = CStr(FnChkDBNull(orowRO("ClosureDate"), "String"))
            MULSplRmk1.Text = New WELNONOFRW.FRW.TTDeveloper.Encoder().Decode(CStr(FnChkDBNull(orowRO("SplRmk1"), "String")))
            MULSplRmk2.Text = New WELNONOFRW.FRW.TTDeveloper.Encoder().Decode(CStr(FnChkDBNull(orowRO("SplRmk2"), "String")))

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

    Function FnClearDataset()
        Try
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            For Each Col As DataColumn In dsFlds.Tables("TBLCONTROL").Columns
                dsFlds.Tables("TBLCONTROL").Rows(0)(Col) = ""
            Next
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            For Each Col As DataColumn In dsFlds.Tables("TBLCONTROLDEF").Columns
                dsFlds.Tables("TBLCONTROLDEF").Rows(0)(Col) = ""
            Next
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>The detail fields and the hidden values; the key fields are cleared by FnClearKeyCtls.</summary>
    Function FnClearCtls()
        Try
            HDNOprBrID.Value = ""
            TXTAssetDesc.Text = ""
            DTXTSellerCode.Text = ""
            TXTSellerCode.Text = ""
            CBOAssetType.ClearSelection()
            TXTInvoiceNo.Text = ""
            TXTDateOfPurchase.Text = ""
            TXTDateOfInstall.Text = ""
            TXTQty.Text = ""
            TXTPriceForQty.Text = ""
            TXTTotalPrice.Text = ""
            TXTServiceProvider.Text = ""
            TXTGuranteePeriod.Text = ""
            TXTGuranteeExpDate.Text = ""
            TXTProvForDepre.Text = ""
            TXTClosureMode.Text = ""
            TXTClosureDate.Text = ""
            MULSplRmk1.Text = ""
            MULSplRmk2.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAccountID.Text = ""
            TXTAccountID.Text = ""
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

    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTAssetDesc.Enabled = Enabled
            TXTSellerCode.Enabled = Enabled
            CBOAssetType.Enabled = Enabled
            TXTInvoiceNo.Enabled = Enabled
            TXTDateOfPurchase.Enabled = Enabled
            TXTDateOfInstall.Enabled = Enabled
            TXTQty.Enabled = Enabled
            TXTPriceForQty.Enabled = Enabled
            TXTTotalPrice.Enabled = Enabled
            TXTServiceProvider.Enabled = Enabled
            TXTGuranteePeriod.Enabled = Enabled
            TXTGuranteeExpDate.Enabled = Enabled
            TXTProvForDepre.Enabled = Enabled
            TXTClosureMode.Enabled = Enabled
            TXTClosureDate.Enabled = Enabled
            MULSplRmk1.Enabled = Enabled
            MULSplRmk2.Enabled = Enabled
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

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAccountID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAccountID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAccountID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAccountID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAccountID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If TXTAssetDesc.Enabled Then SetFocus("TXTAssetDesc")
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstKCtl()
        Try
            If TXTBrID.Enabled Then SetFocus("TXTBrID")
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
