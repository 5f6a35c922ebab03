Partial Public Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page

#Region "Fetch and delete through the middle tier"
    Function FnGetUnauthorised() As String
        Return FnRetValues()
    End Function
    Function FnGetHistoryValues() As String
        Return FnRetValues()
    End Function
    Function FnGetDraftValues() As String
        Return FnRetValues()
    End Function
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMReply() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMReply(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrOMReply(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Data set: columns, form to data set and back"
    ''' <summary>
    ''' The four single-row tables the page exchanges with the middle tier, with the columns
    ''' FnClearDataset resets.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim Dtrow As DataRow
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            Dtrow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(Dtrow)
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
            Dtrow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(Dtrow)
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
            Dtrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Dtrow)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLOMTASK")
            Dtrow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(Dtrow)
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
            Dim Dtrow As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                .Item("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
                .Item("BOXML") = TTBIntAcctTxn.GetXML
                .Item("HdrCnt") = TTBIntAcctTxn.GetHdrCnt
                .Item("TotalXML") = TTBIntAcctTxn.GetTotalXML
                .Item("DeletedRec") = TTBIntAcctTxn.GetDeletedRec
                .Item("AppropReq") = TTBIntAcctTxn.ShowPending
                .Item("PendingApp") = TTBIntAcctTxn.GetPendingApp
                .Item("ActualApp") = TTBIntAcctTxn.GetActualApp
                .Item("BusnColumns") = TTBIntAcctTxn.BusnColumns
                .Item("BusnHdnColumns") = TTBIntAcctTxn.BusnHdnColumns
                .Item("GetGridRowsCnt") = TTBIntAcctTxn.GetGridRowsCnt
                .Item("Oprtn") = HDNOprtn.Value.ToString
                .Item("TxnSrc") = HDNTxnSrc.Value.ToString
                .Item("ScrID") = HDNScrID.Value.ToString
            End With
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = DTXTOprID.Text.ToString
                .Item("OprID") = TXTOprID.Text.ToString
                .Item("BusnDt") = LBLBusnDt.Text.ToString
                .Item("InsGrpID") = TTNInsGrpID.NumericValue
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DAcctID") = DTXTAcctID.Text.ToString
                .Item("AcctID") = TXTAcctID.Text.ToString
                .Item("PrdID") = HDNPrdID.Value.ToString
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(Dtrow)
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

            Dim Dtrow As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(.Item("CHKForIDH"), "String"))
                TTBIntAcctTxn.GetXML = FnChkDBNull(.Item("BOXML"), "String")
                TTBIntAcctTxn.GetHdrCnt = FnChkDBNull(.Item("HdrCnt"), "Int32")
                TTBIntAcctTxn.GetTotalXML = FnChkDBNull(.Item("TotalXML"), "String")
                TTBIntAcctTxn.GetDeletedRec = FnChkDBNull(.Item("DeletedRec"), "String")
                TTBIntAcctTxn.ShowPending = FnChkDBNull(.Item("AppropReq"), "String")
                TTBIntAcctTxn.GetPendingApp = FnChkDBNull(.Item("PendingApp"), "String")
                TTBIntAcctTxn.GetActualApp = FnChkDBNull(.Item("ActualApp"), "String")
                TTBIntAcctTxn.BusnColumns = FnChkDBNull(.Item("BusnColumns"), "String")
                TTBIntAcctTxn.BusnHdnColumns = FnChkDBNull(.Item("BusnHdnColumns"), "String")
                TTBIntAcctTxn.GetGridRowsCnt = FnChkDBNull(.Item("GetGridRowsCnt"), "Int32")
                HDNOprtn.Value = FnChkDBNull(.Item("Oprtn"), "String")
                HDNTxnSrc.Value = FnChkDBNull(.Item("TxnSrc"), "String")
                HDNScrID.Value = FnChkDBNull(.Item("ScrID"), "String")
            End With
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                DTXTOprID.Text = FnChkDBNull(.Item("DOprID"), "String")
                TXTOprID.Text = FnChkDBNull(.Item("OprID"), "String")
                LBLBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                TTNInsGrpID.Text = FnChkDBNull(.Item("InsGrpID"), "Double")
                CBOCyID.ClearSelection()
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNPrdID.Value = FnChkDBNull(.Item("PrdID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(Dtrow)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Clear, focus, enable and disable the form's controls"
    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            If ToolTxt.Value.Trim() <> "N" Then
                TTBIntAcctTxn.Clear()
            End If
            HDNOprtn.Value = ""
            HDNTxnSrc.Value = ""
            HDNScrID.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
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
            TXTOprID.Text = ""
            TTNInsGrpID.Text = ""
        Catch
            Throw
        End Try
    End Function
    Function FnFocusToFirstCtl()
        Try
            If CBOCyID.Enabled Then SetFocus("CBOCyID")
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
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TTBIntAcctTxn.Enabled = Enabled
            If ToolTxt.Value.Trim() = "U" Or ToolTxt.Value.Trim() = "H" Or ToolTxt.Value.Trim() = "V" Then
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
            TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            TTNInsGrpID.Enabled = Enabled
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
            If Enabled Then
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
            If Enabled Then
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
#End Region

End Class
