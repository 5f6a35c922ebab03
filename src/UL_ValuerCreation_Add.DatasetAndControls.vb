' Moves one record between the page's entry controls and the dsFlds dataset, and clears or focuses
' those controls. FnInitDataset builds three one-row tables: SAM_tDSAgentMst holds the form fields
' and grid state, TBLCONTROLDEF holds four hidden-field values, and TBLOMTASK holds per-control
' settings. FnAssignToDataset copies the controls into row 0 of each table, and FnRetriveFromDs
' copies row 0 back into the same controls. The column names and the controls must therefore match
' in all three methods, so a new field needs an entry in each of them. Each method re-creates a
' missing row 0 before using it, and the clear methods reset controls without touching the
' dataset.
Imports System.Data.SqlClient
Imports TTDataAccess
Imports TTtext.FRW
Imports TTDateWeb.TTControl
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TT_ValuerCreation_BPClass = OM_CustInfo.TT_ValuerCreation_BPClass


Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page

#Region "Page Level Declaration"

#End Region

    ''' <summary>
    ''' Must run before FnAssignToDataset or FnRetriveFromDs, because both look tables up by name
    ''' and index Rows(0). It replaces any dataset already held in dsFlds.
    ''' </summary>
    Function FnInitDataset() As Object
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("SAM_tDSAgentMst")
            ' The row is added before any columns exist. Columns added afterwards extend it, and
            ' its fields stay DBNull until assigned, so a fresh dataset read by FnRetriveFromDs
            ' relies on FnChkDBNull for every field.
            Dim dRow As DataRow = dsFlds.Tables("SAM_tDSAgentMst").NewRow
            dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(dRow)

            Dim dColumns As DataColumnCollection = dsFlds.Tables("SAM_tDSAgentMst").Columns

            With dColumns
                .Add("CHKPrimary", System.Type.GetType("System.String"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DAgentID", System.Type.GetType("System.String"))
                .Add("AgentID", System.Type.GetType("System.String"))
                .Add("AgentName", System.Type.GetType("System.String"))
                .Add("AgentStatus", System.Type.GetType("System.String"))
                .Add("JoinDate", System.Type.GetType("System.String"))
                .Add("ExpiryDate", System.Type.GetType("System.String"))
                .Add("TDSLimit", System.Type.GetType("System.String"))
                .Add("TDSRate", System.Type.GetType("System.String"))
                .Add("DOB", System.Type.GetType("System.String"))
                .Add("PAN", System.Type.GetType("System.String"))
                .Add("Addr1", System.Type.GetType("System.String"))
                .Add("Addr2", System.Type.GetType("System.String"))
                .Add("Addr3", System.Type.GetType("System.String"))
                .Add("FY2", System.Type.GetType("System.String"))
                .Add("FY3", System.Type.GetType("System.String"))
                .Add("FY4", System.Type.GetType("System.String"))
                .Add("FY5", System.Type.GetType("System.String"))
                .Add("FY1", System.Type.GetType("System.String"))
                .Add("FY6", System.Type.GetType("System.String"))

                .Add("ProofID", System.Type.GetType("System.String"))
                .Add("LBRID", System.Type.GetType("System.String"))
                .Add("ConstiCode", System.Type.GetType("System.String"))
                ' These four DSADet columns hold GRDDSADet's state as grid xml, totals xml,
                ' deleted rows and record count, so the grid's contents travel with the record.
                .Add("DSADet_GrdXml", System.Type.GetType("System.String"))
                .Add("DSADet_TotXml", System.Type.GetType("System.String"))
                .Add("DSADet_DelRows", System.Type.GetType("System.String"))
                ' This is the only Int32 column, and FnRetriveFromDs reads it back with the
                ' "Int32" type name rather than "String".
                .Add("DSADet_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("LFName", System.Type.GetType("System.String"))
                .Add("City", System.Type.GetType("System.String"))
                .Add("State", System.Type.GetType("System.String"))
                .Add("Pincode", System.Type.GetType("System.String"))
                .Add("Residential", System.Type.GetType("System.String"))
                .Add("Mobile", System.Type.GetType("System.String"))
                .Add("Fax", System.Type.GetType("System.String"))
                .Add("Email", System.Type.GetType("System.String"))
                .Add("Bank", System.Type.GetType("System.String"))
                .Add("Branch", System.Type.GetType("System.String"))
                .Add("Account", System.Type.GetType("System.String"))

            End With
            ' TBLCONTROLDEF has one column for each of the hidden fields HDN_HDU_PK_ID, HDN_URL,
            ' HDNDynTlBrChange and HDNDisableAll.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dim dRowCtlID As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowCtlID)
            dColumns = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dColumns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            ' This method sets none of TBLOMTASK's columns. FnAssignToDataset passes the dataset
            ' to ProcClearOMTaskDS and FnRetriveFromDs passes it to FnGetOMTaskGroup, each after
            ' making sure this table has row 0.
            dsFlds.Tables.Add("TBLOMTASK")
            Dim dRowOMTaskCtl As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dRowOMTaskCtl)
            dColumns = dsFlds.Tables("TBLOMTASK").Columns
            With dColumns
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
        Catch Exp As Exception
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' and every method in this file ends with the same catch.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only row 0 of each table is written or read anywhere in this file, so any further rows are
    ''' ignored.
    ''' </summary>
    Function FnAssignToDataset() As Object
        Try
            'Create Records in all Tables
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                ' Re-adds row 0 if the table was emptied, since Rows(0) below throws on an empty
                ' row collection.
                Dim dRow As DataRow = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(dRow)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                ' CHKPrimary is stored through FnRtnBlnValue and restored through FnSetBlnValue,
                ' so the stored form is whatever those two helpers agree on.
                .Item("CHKPrimary") = FnRtnBlnValue(CHKPrimary)
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DAgentID") = DTXTAgentID.Text.ToString
                .Item("AgentID") = TXTAgentID.Text.ToString
                .Item("AgentName") = TXTAgentName.Text.ToString
                ' SelectedItem is Nothing when no item is selected, as after FnClearCtls with no
                ' later selection, and reading .Value then throws, which is rethrown.
                ' CBOResidential below follows the same rule.
                .Item("AgentStatus") = CBOAgentStatus.SelectedItem.Value.ToString
                .Item("JoinDate") = TTDJoinDate.Text.ToString
                .Item("ExpiryDate") = TTDExpiryDate.Text.ToString
                .Item("TDSLimit") = TXTTDSLimit.Text.ToString
                .Item("TDSRate") = TXTTDSRate.Text.ToString
                .Item("DOB") = TTDDOB.Text.ToString
                .Item("Addr1") = TXTAddress1.Text.ToString
                .Item("Addr2") = TXTAddress2.Text.ToString
                .Item("Addr3") = TXTAddress3.Text.ToString
                ' FY1 to FY6 are taken from their text boxes TXTFY1 to TXTFY6, the same controls
                ' that FnRetriveFromDs fills.
                .Item("FY2") = TXTFY2.Text.ToString
                .Item("FY3") = TXTFY3.Text.ToString
                .Item("FY4") = TXTFY4.Text.ToString
                .Item("FY5") = TXTFY5.Text.ToString
                .Item("FY1") = TXTFY1.Text.ToString
                .Item("FY6") = TXTFY6.Text.ToString
                .Item("ProofID") = TXTProof.Text.ToString
                .Item("LFName") = TXTFatherName.Text.ToString
                .Item("City") = TXTCity.Text.ToString
                .Item("State") = TXTState.Text.ToString
                .Item("Pincode") = TXTPincode.Text.ToString
                .Item("Mobile") = TXTMobile.Text.ToString
                .Item("Fax") = TXTFax.Text.ToString
                .Item("Email") = TXTEmail.Text.ToString
                .Item("Bank") = TXTBank.Text.ToString
                .Item("Branch") = TXTBranch.Text.ToString
                .Item("Account") = TXTAcctno.Text.ToString
                .Item("Residential") = CBOResidential.SelectedItem.Value.ToString
                .Item("LBRID") = TXTLimitBRID.Text.ToString
                .Item("ConstiCode") = TXTConstCode.Text.ToString
                ' The grid's four values come from GRDDSADet properties that FnRetriveFromDs later
                ' assigns back.
                .Item("DSADet_GrdXml") = GRDDSADet.GetGridXml
                .Item("DSADet_TotXml") = GRDDSADet.GetTotXml
                .Item("DSADet_DelRows") = GRDDSADet.GetDelRows
                .Item("DSADet_GridRecCnt") = GRDDSADet.GetRecCnt
            End With
            ' Same empty-table guard as above, for the hidden-field table.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dRowCtlID As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowCtlID)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dRowOMTaskCtl As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dRowOMTaskCtl)
            End If
            ' The dataset goes to ProcClearOMTaskDS only after TBLOMTASK is sure to have row 0.
            ProcClearOMTaskDS(dsFlds)
        Catch exp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverse of FnAssignToDataset: each control gets the row 0 value of its column after passing
    ''' it through FnChkDBNull with the target type name.
    ''' </summary>
    Function FnRetriveFromDs() As Object
        Try
            ' The four status texts come from FnRtnColValue rather than from the tables, so they
            ' are set before the row checks below.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                Dim dRow As DataRow = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(dRow)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                FnSetBlnValue(CHKPrimary, FnChkDBNull(.Item("CHKPrimary"), "String"))
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAgentID.Text = FnChkDBNull(.Item("DAgentID"), "String")

                TXTAgentID.Text = FnChkDBNull(.Item("AgentID"), "String")
                TXTAgentName.Text = FnChkDBNull(.Item("AgentName"), "String")

                ' Clearing first leaves only the matched item selected.
                CBOAgentStatus.ClearSelection()
                ' FindByValue returns Nothing when the stored value is not one of the list's
                ' values, for example an empty value from a fresh row when the list has no empty
                ' item. Setting Selected then throws, and the exception is rethrown.
                CBOAgentStatus.Items.FindByValue(FnChkDBNull(.Item("AgentStatus"), "String")).Selected = True
                TTDJoinDate.Text = FnChkDBNull(.Item("JoinDate"), "String")
                TTDExpiryDate.Text = FnChkDBNull(.Item("ExpiryDate"), "String")
                TXTTDSLimit.Text = FnChkDBNull(.Item("TDSLimit"), "String")
                TXTTDSRate.Text = FnChkDBNull(.Item("TDSRate"), "String")
                TTDDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                TXTAddress1.Text = FnChkDBNull(.Item("Addr1"), "String")
                TXTAddress2.Text = FnChkDBNull(.Item("Addr2"), "String")
                TXTAddress3.Text = FnChkDBNull(.Item("Addr3"), "String")
                TXTFY2.Text = FnChkDBNull(.Item("FY2"), "String")
                TXTFY3.Text = FnChkDBNull(.Item("FY3"), "String")
                TXTFY4.Text = FnChkDBNull(.Item("FY4"), "String")
                TXTFY5.Text = FnChkDBNull(.Item("FY5"), "String")
                TXTFY1.Text = FnChkDBNull(.Item("FY1"), "String")
                TXTFY6.Text = FnChkDBNull(.Item("FY6"), "String")
                TXTProof.Text = FnChkDBNull(.Item("ProofID"), "String")
                TXTFatherName.Text = FnChkDBNull(.Item("LFName"), "String")
                TXTCity.Text = FnChkDBNull(.Item("City"), "String")
                TXTState.Text = FnChkDBNull(.Item("State"), "String")
                TXTPincode.Text = FnChkDBNull(.Item("Pincode"), "String")
                TXTMobile.Text = FnChkDBNull(.Item("Mobile"), "String")
                TXTFax.Text = FnChkDBNull(.Item("Fax"), "String")
                TXTEmail.Text = FnChkDBNull(.Item("Email"), "String")
                TXTBank.Text = FnChkDBNull(.Item("Bank"), "String")
                TXTBranch.Text = FnChkDBNull(.Item("Branch"), "String")
                TXTAcctno.Text = FnChkDBNull(.Item("Account"), "String")
                CBOResidential.ClearSelection()
                ' Same rule as CBOAgentStatus: the stored Residential value must be one of the
                ' list's item values.
                CBOResidential.Items.FindByValue(FnChkDBNull(.Item("Residential"), "String")).Selected = True
                TXTLimitBRID.Text = FnChkDBNull(.Item("LBRID"), "String")
                TXTConstCode.Text = FnChkDBNull(.Item("ConstiCode"), "String")

                GRDDSADet.GetGridXml = FnChkDBNull(.Item("DSADet_GrdXml"), "String")
                GRDDSADet.GetTotXml = FnChkDBNull(.Item("DSADet_TotXml"), "String")
                GRDDSADet.GetDelRows = FnChkDBNull(.Item("DSADet_DelRows"), "String")
                ' The record count is converted with "Int32", matching the column type set in
                ' FnInitDataset.
                GRDDSADet.GetRecCnt = FnChkDBNull(.Item("DSADet_GridRecCnt"), "Int32")

            End With
            If Me.dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dRowCtlID As DataRow = Me.dsFlds.Tables("TBLCONTROLDEF").NewRow
                Me.dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowCtlID)
            End If
            ' Restores the four hidden fields that FnAssignToDataset wrote.
            With Me.dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")


            End With
            If Me.dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dRowOMTaskCtl As DataRow = Me.dsFlds.Tables("TBLOMTASK").NewRow
                Me.dsFlds.Tables("TBLOMTASK").Rows.Add(dRowOMTaskCtl)
            End If
            ' Called last, once every table has row 0, with the whole dataset.
            Me.FnGetOMTaskGroup(Me.dsFlds)
        Catch exp As Exception
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls() As Object
        Try
        Catch exp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears every entry control and the grid, except the key controls DTXTBrID, TXTBrID,
    ''' DTXTAgentID and TXTAgentID and the CHKPrimary checkbox. It also blanks the hidden fields and
    ''' VTXTConstCode, which no dataset column holds. The dataset is not touched, so a following
    ''' FnAssignToDataset writes these blanks into it.
    ''' </summary>
    Function FnClearCtls() As Object
        Try
            TXTAgentName.Text = ""
            ' After this, CBOAgentStatus has no selection, so FnAssignToDataset reads SelectedItem
            ' as Nothing.
            CBOAgentStatus.ClearSelection()
            TTDJoinDate.Text = ""
            TTDExpiryDate.Text = ""
            TXTTDSLimit.Text = ""
            TXTTDSRate.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TTDDOB.Text = ""
            TXTAddress1.Text = ""
            TXTAddress2.Text = ""
            TXTAddress3.Text = ""
            TXTFY2.Text = ""
            TXTFY3.Text = ""
            TXTFY4.Text = ""
            TXTFY5.Text = ""
            TXTFY1.Text = ""
            TXTFY6.Text = ""
            TXTProof.Text = ""
            TXTLimitBRID.Text = ""
            TXTConstCode.Text = ""
            TXTFatherName.Text = ""
            TXTCity.Text = ""
            TXTState.Text = ""
            TXTPincode.Text = ""
            TXTMobile.Text = ""
            TXTFax.Text = ""
            TXTEmail.Text = ""
            TXTBank.Text = ""
            TXTBranch.Text = ""
            TXTAcctno.Text = ""
            VTXTConstCode.Text = ""
            CBOResidential.ClearSelection()
            ' Resets the grid whose xml, totals, deleted rows and count FnAssignToDataset reads.
            GRDDSADet.ClearGrid()
        Catch exp As Exception
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls() As Object
        Try

        Catch exp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the four key controls together with the address, FY, proof, code, contact and bank
    ''' fields. It leaves TXTAgentName, CBOAgentStatus, the join and expiry dates, the TDS fields,
    ''' CHKPrimary, the hidden fields and the grid, so a full reset needs FnClearCtls as well.
    ''' </summary>
    Function FnClearKeyCtls() As Object
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTAgentID.Text = ""
            TXTAgentID.Text = ""
            TTDDOB.Text = ""
            TXTAddress1.Text = ""
            TXTAddress2.Text = ""
            TXTAddress3.Text = ""
            TXTFY2.Text = ""
            TXTFY3.Text = ""
            TXTFY4.Text = ""
            TXTFY5.Text = ""
            TXTFY1.Text = ""
            TXTFY6.Text = ""
            TXTProof.Text = ""
            TXTLimitBRID.Text = ""
            TXTConstCode.Text = ""
            TXTFatherName.Text = ""
            TXTCity.Text = ""
            TXTState.Text = ""
            TXTPincode.Text = ""
            TXTMobile.Text = ""
            TXTFax.Text = ""
            TXTEmail.Text = ""
            TXTBank.Text = ""
            TXTBranch.Text = ""
            TXTAcctno.Text = ""
            ' VTXTConstCode is cleared here and in FnClearCtls, but no dataset column holds it.
            VTXTConstCode.Text = ""
        Catch exp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to TXTAgentName whether or not IsChildPage is set, and a disabled TXTAgentName
    ''' gets no focus call at all.
    ''' </summary>
    Function FnFocusToFirstCtl() As Object
        Try
            If (IsChildPage) Then
                If TXTAgentName.Enabled Then SetFocus("TXTAgentName")
            Else
                If TXTAgentName.Enabled Then SetFocus("TXTAgentName")
            End If
        Catch exp As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch exp As Exception
            Throw
        End Try
    End Function


End Class
