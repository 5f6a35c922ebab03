' Builds and fills an in-memory DataSet that carries this agent-creation page's form state between
' the controls and whatever consumes the shared dsFlds field. FnInitDataset creates dsFlds with
' three tables that each hold one row: the agent master record, a table of hidden-field values,
' and a table of control-state flag columns. FnAssignToDataset later copies the page's controls
' and hidden fields into row 0 of the first two tables and hands the whole dataset to
' ProcClearOMTaskDS. FnInitDataset has to run first, because FnAssignToDataset looks tables up by
' name and re-creates only missing rows, never missing tables. Neither function returns a value;
' results live in dsFlds.
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports TTDataAccess
Imports WELNONOFRW

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Replaces any existing dsFlds with a fresh schema, so anything previously stored in it is
    ''' discarded. Every column name added here must match the names FnAssignToDataset writes,
    ''' because DataRow.Item with an unknown column name throws.
    ''' </summary>
    Function FnInitDataset()
        Try
            ' Assigns the page-level field rather than a local, so the dataset outlives this call
            ' and FnAssignToDataset can reach it.
            dsFlds = New DataSet

            ' When a DataSet is serialized to XML, its DataSetName becomes the root element and
            ' each table name becomes a child element, so these names shape any XML produced from
            ' dsFlds.
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("SAM_tDSAgentMst")

            Dim drNew As DataRow
            ' The row is added before its columns exist. DataTable allows this, and each column
            ' added afterwards gets a DBNull value in this existing row.
            drNew = dsFlds.Tables("SAM_tDSAgentMst").NewRow
            dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drNew)

            Dim dcCol As DataColumnCollection
            dcCol = dsFlds.Tables("SAM_tDSAgentMst").Columns
            With dcCol
                ' Every column is typed String, including dates, amounts and rates, so the values
                ' are stored as the text the controls held, with no parsing or validation here.
                .Add("CHKPrimary", System.Type.GetType("System.String"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("Category", System.Type.GetType("System.String"))
                .Add("DAgentID", System.Type.GetType("System.String"))
                .Add("AgentID", System.Type.GetType("System.String"))
                .Add("AgentName", System.Type.GetType("System.String"))
                .Add("AgentStatus", System.Type.GetType("System.String"))
                .Add("JoinDate", System.Type.GetType("System.String"))
                .Add("ExpiryDate", System.Type.GetType("System.String"))
                .Add("TDSLimit", System.Type.GetType("System.String"))
                .Add("Tenure", System.Type.GetType("System.String"))
                .Add("Adharno", System.Type.GetType("System.String"))
                .Add("TDSRate", System.Type.GetType("System.String"))
                .Add("DOB", System.Type.GetType("System.String"))
                .Add("PAN", System.Type.GetType("System.String"))
                .Add("Addr1", System.Type.GetType("System.String"))
                .Add("Addr2", System.Type.GetType("System.String"))
                .Add("Addr3", System.Type.GetType("System.String"))
                .Add("resAddr1", System.Type.GetType("System.String"))
                .Add("resAddr2", System.Type.GetType("System.String"))
                .Add("resAddr3", System.Type.GetType("System.String"))
                .Add("FY2", System.Type.GetType("System.String"))
                .Add("FY3", System.Type.GetType("System.String"))
                .Add("FY4", System.Type.GetType("System.String"))
                .Add("FY5", System.Type.GetType("System.String"))
                .Add("FY1", System.Type.GetType("System.String"))
                .Add("FY6", System.Type.GetType("System.String"))
                .Add("ProofID", System.Type.GetType("System.String"))
                .Add("AddrProofID", System.Type.GetType("System.String"))
                .Add("LBRID", System.Type.GetType("System.String"))
                .Add("ConstiCode", System.Type.GetType("System.String"))
                .Add("DSADet_GrdXml", System.Type.GetType("System.String"))
                .Add("DSADet_TotXml", System.Type.GetType("System.String"))
                .Add("DSADet_DelRows", System.Type.GetType("System.String"))
                ' This is the only non-String column. The DataRow converts the grid's record count
                ' to Int32 when it is assigned, and a value that cannot be converted makes the
                ' assignment throw.
                .Add("DSADet_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("LFName", System.Type.GetType("System.String"))
                .Add("City", System.Type.GetType("System.String"))
                .Add("resCity", System.Type.GetType("System.String"))
                .Add("State", System.Type.GetType("System.String"))
                .Add("resState", System.Type.GetType("System.String"))
                .Add("Pincode", System.Type.GetType("System.String"))
                .Add("resPincode", System.Type.GetType("System.String"))
                .Add("Residential", System.Type.GetType("System.String"))
                .Add("Residential1", System.Type.GetType("System.String"))
                .Add("Tdsapplic", System.Type.GetType("System.String"))
                .Add("Gstapplic", System.Type.GetType("System.String"))
                .Add("Mobile", System.Type.GetType("System.String"))
                .Add("Fax", System.Type.GetType("System.String"))
                .Add("Email", System.Type.GetType("System.String"))
                .Add("Bank", System.Type.GetType("System.String"))
                .Add("Branch", System.Type.GetType("System.String"))
                .Add("Account", System.Type.GetType("System.String"))
                .Add("GSTNO", System.Type.GetType("System.String"))
                .Add("TxnID", System.Type.GetType("System.String"))
                .Add("TxnBrID", System.Type.GetType("System.String"))
                .Add("TxnDate", System.Type.GetType("System.String"))
                .Add("enrollno", System.Type.GetType("System.String"))

            End With

            ' This table holds the page's hidden-field values and follows the same one-blank-row
            ' pattern as the master table.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drNew = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNew)
            dcCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            ' This table's columns are only defined here. FnAssignToDataset makes sure it has a
            ' row but writes none of these columns itself.
            dsFlds.Tables.Add("TBLOMTASK")
            drNew = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(drNew)
            dcCol = dsFlds.Tables("TBLOMTASK").Columns
            With dcCol
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With

        Catch ue As Exception
            ' A bare Throw rethrows with the original stack trace intact, so this handler adds no
            ' behaviour beyond propagating the exception.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into dsFlds, overwriting row 0 on each call rather than
    ''' appending rows. It throws a NullReferenceException if dsFlds or any of its tables is
    ''' missing, or if a list control has no selected item.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim drNew As DataRow
            Dim drCnt As DataRow
            Dim drOMT As DataRow

            ' A row is added only when the table is empty, so repeated calls keep each table at
            ' one row. Example: if the row was removed after FnInitDataset ran, the count is 0,
            ' one new row is added, and row 0 then exists for the With block.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drNew)
            End If

            ' Every value in this block comes from row 0 alone. Any additional rows in the table
            ' are left unchanged.
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                .Item("CHKPrimary") = FnRtnBlnValue(CHKPrimary)
                .Item("DBrID") = DTXTBrID.Text.ToString
                ' The CType cast throws an InvalidCastException if the control is not a TextBox. A
                ' few controls, such as DTXTBrID and TXTEmail, are read directly without this
                ' cast.
                .Item("BrID") = CType(TXTBrID, TextBox).Text.ToString
                ' Dropdown-style controls store SelectedItem.Value rather than the displayed text.
                .Item("Category") = TTDBuilder.SelectedItem.Value.ToString
                .Item("DAgentID") = DTXTAgentID.Text.ToString
                .Item("AgentID") = CType(TXTAgentID, TextBox).Text.ToString
                .Item("AgentName") = CType(TXTAgentName, TextBox).Text.ToString
                .Item("AgentStatus") = CBOAgentStatus.SelectedItem.Value.ToString
                .Item("JoinDate") = TTDJoinDate.Text.ToString
                .Item("TxnDate") = TTDTxnDate.Text.ToString

                ' The expiry date is taken from a label, so it stores whatever text the page last
                ' displayed rather than something the user typed.
                .Item("ExpiryDate") = LBLExpiryDate.Text.ToString

                .Item("TDSLimit") = CType(TXTTDSLimit, TextBox).Text.ToString
                .Item("Tenure") = CType(TXTMonth, TextBox).Text.ToString
                .Item("Adharno") = CType(TXTADHARNO, TextBox).Text.ToString
                .Item("TDSRate") = CType(TXTTDSRate, TextBox).Text.ToString
                .Item("DOB") = TTDDOB.Text.ToString
                .Item("PAN") = CType(TXTPANNO, TextBox).Text.ToString
                .Item("Addr1") = CType(TXTAddress1, TextBox).Text.ToString
                .Item("Addr2") = CType(TXTAddress2, TextBox).Text.ToString
                .Item("Addr3") = CType(TXTAddress3, TextBox).Text.ToString
                .Item("resAddr1") = CType(TXTResAdd1, TextBox).Text.ToString
                .Item("resAddr2") = CType(TXTResAdd2, TextBox).Text.ToString
                .Item("resAddr3") = CType(TXTResAdd3, TextBox).Text.ToString
                .Item("FY2") = CType(TXTFY2, TextBox).Text.ToString
                .Item("FY3") = CType(TXTFY3, TextBox).Text.ToString
                .Item("FY4") = CType(TXTFY4, TextBox).Text.ToString
                .Item("FY5") = CType(TXTFY5, TextBox).Text.ToString
                .Item("FY1") = CType(TXTFY1, TextBox).Text.ToString
                .Item("FY6") = CType(TXTFY6, TextBox).Text.ToString
                .Item("ProofID") = CType(TXTProof, TextBox).Text.ToString
                .Item("AddrProofID") = CType(TXTAddproofid, TextBox).Text.ToString
                .Item("LFName") = CType(TXTFatherName, TextBox).Text.ToString
                .Item("City") = CType(TXTCity, TextBox).Text.ToString
                .Item("resCity") = CType(TXTRescity, TextBox).Text.ToString
                .Item("State") = CType(TXTState, TextBox).Text.ToString
                .Item("resState") = CType(TXTResstate, TextBox).Text.ToString
                .Item("Pincode") = CType(TXTPincode, TextBox).Text.ToString
                .Item("resPincode") = CType(TXTRespin, TextBox).Text.ToString

                .Item("Mobile") = CType(TXTMobile, TextBox).Text.ToString
                .Item("Fax") = CType(TXTFax, TextBox).Text.ToString
                .Item("Email") = TXTEmail.Text.ToString
                .Item("Bank") = CType(TXTBank, TextBox).Text.ToString
                .Item("Branch") = CType(TXTBranch, TextBox).Text.ToString
                .Item("Account") = CType(TXTAcctno, TextBox).Text.ToString
                .Item("GSTNO") = CType(TXTGSTNO, TextBox).Text.ToString
                .Item("TxnID") = CType(TXTTxnID, TextBox).Text.ToString
                .Item("TxnBrID") = CType(TXTTxnBrID, TextBox).Text.ToString
                ' The Residential1 column is filled from the address-proof list, not from a second
                ' residential control.
                .Item("Residential") = CBOResidential.SelectedItem.Value.ToString
                .Item("Residential1") = CBOAddressproof.SelectedItem.Value.ToString

                .Item("Tdsapplic") = CBOTDSApplic.SelectedItem.Value.ToString
                .Item("Gstapplic") = CBOGSTApplic.SelectedItem.Value.ToString

                .Item("LBRID") = CType(TXTLimitBRID, TextBox).Text.ToString
                .Item("ConstiCode") = CType(TXTConstCode, TextBox).Text.ToString

                ' The grid's XML, totals, deleted-row list and record count are stored together so
                ' its full state travels in the same row as the header fields.
                .Item("DSADet_GrdXml") = GRDDSADet.GetGridXml
                .Item("DSADet_TotXml") = GRDDSADet.GetTotXml
                .Item("DSADet_DelRows") = GRDDSADet.GetDelRows
                ' This value goes into the Int32 column, so a non-numeric result from GetRecCnt
                ' fails at this assignment.
                .Item("DSADet_GridRecCnt") = GRDDSADet.GetRecCnt
                .Item("enrollno") = CType(TXTEnrollno, TextBox).Text.ToString

            End With

            ' This uses the same guard as the master table, so row 0 of TBLCONTROLDEF is
            ' guaranteed to exist before the hidden fields are written.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drCnt = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCnt)
            End If
            ' The values come from hidden fields, so they hold whatever the page last posted back,
            ' not anything edited in visible controls.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            ' TBLOMTASK only needs a row to exist before the dataset is passed on. None of its
            ' columns are written in this function.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMT = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMT)
            End If
            ' This runs last, after all three tables have their row 0, and receives the entire
            ' dataset rather than just the task table.
            ProcClearOMTaskDS(dsFlds)
        Catch ue As System.Exception
            ' Like the handler in FnInitDataset, this rethrows unchanged, so callers see the
            ' original exception from whichever step failed.
            Throw
        End Try
    End Function

End Class
