Partial Public Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page

#Region "Data set: columns, form to data set and back"

    ''' <summary>
    ''' The single-row tables FnClearDataset resets: the transaction (SAM_tMultiTransactions), the
    ''' operation, narration and instrument grid (TBLCONTROL), the pass-back fields and the OM tasks.
    ''' </summary>
    Function FnInitDataset() As Object
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tMultiTransactions")
            dsFlds.Tables("SAM_tMultiTransactions").Rows.Add(dsFlds.Tables("SAM_tMultiTransactions").NewRow)
            For Each StrCol As String In New String() {"BusnDt", "DInsgrpID", "InsgrpID", "DCyID", "CyID", "DTransOpID", "TransOpID", "DTransBrID", "TransBrID",
                    "DTransAcctID", "TransAcctID", "DCheqNo", "CheqNo", "DCheqDt", "CheqDt", "DAcctID", "AcctID", "InstrNo", "DMemberID", "MemberID",
                    "InFavourOf", "InstrAmt", "CommAmt", "InstDate", "ValueDt"}
                dsFlds.Tables("SAM_tMultiTransactions").Columns.Add(StrCol, System.Type.GetType("System.String"))
            Next
            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("DOperationID", System.Type.GetType("System.String"))
                .Add("OperationID", System.Type.GetType("System.String"))
                .Add("Narration", System.Type.GetType("System.String"))
                .Add("DataGrid_GrdXml", System.Type.GetType("System.String"))
                .Add("DataGrid_TotXml", System.Type.GetType("System.String"))
                .Add("DataGrid_DelRows", System.Type.GetType("System.String"))
                .Add("DataGrid_GridRecCnt", System.Type.GetType("System.Int32"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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

    Function FnAssignToDataset() As Object
        Try
            If dsFlds.Tables("SAM_tMultiTransactions").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tMultiTransactions").Rows.Add(dsFlds.Tables("SAM_tMultiTransactions").NewRow)
            End If
            With dsFlds.Tables("SAM_tMultiTransactions").Rows(0)
                .Item("BusnDt") = TTDBusnDt.Text.ToString
                .Item("DInsgrpID") = DTXTInsgrpID.Text.ToString
                .Item("InsgrpID") = TXTInsgrpID.Text.ToString
                .Item("DCyID") = DCBOCyID.Text.ToString
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString
                .Item("DTransOpID") = DTXTTransOpID.Text.ToString
                .Item("TransOpID") = TXTTransOpID.Text.ToString
                .Item("DTransBrID") = DTXTTransBrID.Text.ToString
                .Item("TransBrID") = TXTTransBrID.Text.ToString
                .Item("DTransAcctID") = DTXTTransAcctID.Text.ToString
                .Item("TransAcctID") = TXTTransAcctID.Text.ToString
                .Item("DCheqNo") = DTXTCheqNo.Text.ToString
                .Item("CheqNo") = TXTCheqNo.Text.ToString
                .Item("DCheqDt") = DTTDCheqDt.Text.ToString
                .Item("CheqDt") = TTDCheqDt.Text.ToString
                .Item("DAcctID") = DTXTAcctID.Text.ToString
                .Item("AcctID") = TXTAcctID.Text.ToString
                .Item("InstrNo") = TXTInstrNo.Text.ToString
                .Item("DMemberID") = DTXTMemberID.Text.ToString
                .Item("MemberID") = TXTMemberID.Text.ToString
                .Item("InFavourOf") = TXTInFavourOf.Text.ToString
                .Item("InstrAmt") = TXTInstrAmt.Text.ToString
                .Item("CommAmt") = TXTCommAmt.Text.ToString
                .Item("InstDate") = TTDInstDate.Text.ToString
                .Item("ValueDt") = TTDValueDt.Text.ToString
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DOperationID") = DTXTOperationID.Text.ToString
                .Item("OperationID") = TXTOperationID.Text.ToString
                .Item("Narration") = TXTNarration.Text.ToString
                .Item("DataGrid_GrdXml") = GRDDataGrid.GetGridXml
                .Item("DataGrid_TotXml") = GRDDataGrid.GetTotXml
                .Item("DataGrid_DelRows") = GRDDataGrid.GetDelRows
                .Item("DataGrid_GridRecCnt") = GRDDataGrid.GetRecCnt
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

    Function FnRetriveFromDs() As Object
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("SAM_tMultiTransactions").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tMultiTransactions").Rows.Add(dsFlds.Tables("SAM_tMultiTransactions").NewRow)
            End If
            With dsFlds.Tables("SAM_tMultiTransactions").Rows(0)
                TTDBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                DTXTInsgrpID.Text = FnChkDBNull(.Item("DInsgrpID"), "String")
                TXTInsgrpID.Text = FnChkDBNull(.Item("InsgrpID"), "String")
                DCBOCyID.Text = FnChkDBNull(.Item("DCyID"), "String")
                CBOCyID.ClearSelection()
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                DTXTTransOpID.Text = FnChkDBNull(.Item("DTransOpID"), "String")
                TXTTransOpID.Text = FnChkDBNull(.Item("TransOpID"), "String")
                DTXTTransBrID.Text = FnChkDBNull(.Item("DTransBrID"), "String")
                TXTTransBrID.Text = FnChkDBNull(.Item("TransBrID"), "String")
                DTXTTransAcctID.Text = FnChkDBNull(.Item("DTransAcctID"), "String")
                TXTTransAcctID.Text = FnChkDBNull(.Item("TransAcctID"), "String")
                DTXTCheqNo.Text = FnChkDBNull(.Item("DCheqNo"), "String")
                TXTCheqNo.Text = FnChkDBNull(.Item("CheqNo"), "String")
                DTTDCheqDt.Text = FnChkDBNull(.Item("DCheqDt"), "String")
                TTDCheqDt.Text = FnChkDBNull(.Item("CheqDt"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                TXTInstrNo.Text = FnChkDBNull(.Item("InstrNo"), "String")
                DTXTMemberID.Text = FnChkDBNull(.Item("DMemberID"), "String")
                TXTMemberID.Text = FnChkDBNull(.Item("MemberID"), "String")
                TXTInFavourOf.Text = FnChkDBNull(.Item("InFavourOf"), "String")
                TXTInstrAmt.Text = FnChkDBNull(.Item("InstrAmt"), "String")
                TXTCommAmt.Text = FnChkDBNull(.Item("CommAmt"), "String")
                TTDInstDate.Text = FnChkDBNull(.Item("InstDate"), "String")
                TTDValueDt.Text = FnChkDBNull(.Item("ValueDt"), "String")
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                DTXTOperationID.Text = FnChkDBNull(.Item("DOperationID"), "String")
                TXTOperationID.Text = FnChkDBNull(.Item("OperationID"), "String")
                TXTNarration.Text = FnChkDBNull(.Item("Narration"), "String")
                GRDDataGrid.GetGridXml = FnChkDBNull(.Item("DataGrid_GrdXml"), "String")
                GRDDataGrid.GetTotXml = FnChkDBNull(.Item("DataGrid_TotXml"), "String")
                GRDDataGrid.GetDelRows = FnChkDBNull(.Item("DataGrid_DelRows"), "String")
                GRDDataGrid.GetRecCnt = FnChkDBNull(.Item("DataGrid_GridRecCnt"), "Int32")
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

#End Region

#Region "Clear, focus, enable and disable the form's controls"

    Function FnClearParentFrmCtls() As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearCtls() As Object
        Try
            CBOCyID.ClearSelection()
            DCBOCyID.Text = ""
            TXTTransOpID.Text = ""
            DTXTTransOpID.Text = ""
            TXTTransBrID.Text = ""
            DTXTTransBrID.Text = ""
            TXTTransAcctID.Text = ""
            DTXTTransAcctID.Text = ""
            TXTCheqNo.Text = ""
            DTXTCheqNo.Text = ""
            TTDCheqDt.Text = ""
            DTTDCheqDt.Text = ""
            TXTAcctID.Text = ""
            DTXTAcctID.Text = ""
            TXTInstrNo.Text = ""
            TXTMemberID.Text = ""
            DTXTMemberID.Text = ""
            TXTInFavourOf.Text = ""
            TXTInstrAmt.Text = ""
            TXTCommAmt.Text = ""
            TTDInstDate.Text = ""
            TTDValueDt.Text = ""
            TXTOperationID.Text = ""
            DTXTOperationID.Text = ""
            TXTNarration.Text = ""
            GRDDataGrid.ClearGrid()
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls() As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls() As Object
        Try
            TTDBusnDt.Text = ""
            TXTInsgrpID.Text = ""
            DTXTInsgrpID.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl() As Object
        Try
            If CBOCyID.Enabled Then SetFocus("CBOCyID")
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean) As Object
        Try
            CBOCyID.Enabled = Enabled
            TXTTransOpID.Enabled = Enabled
            TXTTransBrID.Enabled = Enabled
            TXTTransAcctID.Enabled = Enabled
            TXTCheqNo.Enabled = Enabled
            TTDCheqDt.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TXTInstrNo.Enabled = Enabled
            TXTMemberID.Enabled = Enabled
            TXTInFavourOf.Enabled = Enabled
            TXTInstrAmt.Enabled = Enabled
            TXTCommAmt.Enabled = Enabled
            TTDInstDate.Enabled = Enabled
            TTDValueDt.Enabled = Enabled
            TXTOperationID.Enabled = Enabled
            TXTNarration.Enabled = Enabled
            GRDDataGrid.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean) As Object
        Try
            btnAddToGRDDataGrid.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            TTDBusnDt.Enabled = Enabled
            TXTInsgrpID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            ProcEnableFind(TTFTXTInsgrpID, Enabled)
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean) As Object
        Try
            For Each BtnFind As HtmlInputButton In New HtmlInputButton() {TTFTXTTransOpID, TTFTXTTransBrID, TTFTXTTransAcctID, TTFTXTAcctID, TTFTXTMemberID, TTFTXTOperationID}
                ProcEnableFind(BtnFind, Enabled)
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>A find button is disabled with its field, its class "find" or "finddisabled" to match.</summary>
    Private Sub ProcEnableFind(ByVal BtnFind As HtmlInputButton, ByVal Enabled As Boolean)
        BtnFind.Disabled = Not Enabled
        BtnFind.Attributes.Remove("Class")
        BtnFind.Attributes.Add("Class", IIf(Enabled, "find", "finddisabled"))
    End Sub

#End Region

End Class
