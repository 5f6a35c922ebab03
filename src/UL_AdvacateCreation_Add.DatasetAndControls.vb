' Maps one agent record between the form's controls and an in-memory DataSet held in dsFlds, and
' blanks form fields on demand. FnInitDataset builds that DataSet with three tables of one row
' each: the agent fields, the page's hidden control-state values, and a task table that is handed
' to ProcClearOMTaskDS and FnGetOMTaskGroup. FnAssignToDataset copies control values into row 0,
' and FnRetriveFromDs copies row 0 back into the controls. Both look tables up by name and only
' re-add a missing row, so FnInitDataset must already have run on dsFlds. FnClearCtls and
' FnClearKeyCtls each blank an overlapping set of fields.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Data.OleDb
Imports System.Data
Imports OM_CustInfo
Imports DAL_CustInfo
Imports System.Web.Configuration
Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

    'Function to Initialise Field List DataSet and to define the columns of Header DataTable
    Function FnInitDataset()
        ' Every function here catches and rethrows with a bare Throw, which keeps the original
        ' stack trace, so any failure goes to the caller unchanged.
        Try
            Dim CCols As DataColumnCollection 'Declaring Columns Section of DataTable
            Dim CROW As DataRow 'Declaring Row Section of a DataTable

            ' Assigning a new DataSet drops any tables and values already in dsFlds, so calling
            ' this after data is loaded discards it. The other functions rely on the three table
            ' names created below.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            'Adding Header Table
            dsFlds.Tables.Add("SAM_tDSAgentMst")
            'Adding ROW Section to Header Table
            CROW = dsFlds.Tables("SAM_tDSAgentMst").NewRow
            ' The row is added before any column exists. ADO.NET gives existing rows the column's
            ' default when a column is added later, so every field of this row starts as DBNull.
            dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(CROW)

            ' Every column is String except DSADet_GridRecCnt, which is Int32. Dates, limits and
            ' rates are therefore kept as the text typed into the controls, and FnRetriveFromDs
            ' reads the count back with "Int32" to match.
            CCols = dsFlds.Tables("SAM_tDSAgentMst").Columns
            With CCols
                .Add("CHKPrimary", Type.GetType("System.String"))
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DAgentID", Type.GetType("System.String"))
                .Add("AgentID", Type.GetType("System.String"))
                .Add("AgentName", Type.GetType("System.String"))
                .Add("AgentStatus", Type.GetType("System.String"))
                .Add("JoinDate", Type.GetType("System.String"))
                .Add("ExpiryDate", Type.GetType("System.String"))
                .Add("TDSLimit", Type.GetType("System.String"))
                .Add("TDSRate", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("PAN", Type.GetType("System.String"))
                .Add("Addr1", Type.GetType("System.String"))
                .Add("Addr2", Type.GetType("System.String"))
                .Add("Addr3", Type.GetType("System.String"))
                .Add("FY2", Type.GetType("System.String"))
                .Add("FY3", Type.GetType("System.String"))
                .Add("FY4", Type.GetType("System.String"))
                .Add("FY5", Type.GetType("System.String"))
                .Add("FY1", Type.GetType("System.String"))
                .Add("FY6", Type.GetType("System.String"))
                .Add("ProofID", Type.GetType("System.String"))
                .Add("LBRID", Type.GetType("System.String"))
                .Add("ConstiCode", Type.GetType("System.String"))
                ' These four DSADet columns hold whatever GRDDSADet returns from GetGridXml,
                ' GetTotXml, GetDelRows and GetRecCnt, so the detail grid's state travels inside
                ' the same single row as the header fields.
                .Add("DSADet_GrdXml", Type.GetType("System.String"))
                .Add("DSADet_TotXml", Type.GetType("System.String"))
                .Add("DSADet_DelRows", Type.GetType("System.String"))
                .Add("DSADet_GridRecCnt", Type.GetType("System.Int32"))
                .Add("LFName", Type.GetType("System.String"))
                .Add("City", Type.GetType("System.String"))
                .Add("State", Type.GetType("System.String"))
                .Add("Pincode", Type.GetType("System.String"))
                .Add("Residential", Type.GetType("System.String"))
                .Add("Mobile", Type.GetType("System.String"))
                .Add("Fax", Type.GetType("System.String"))
                .Add("Email", Type.GetType("System.String"))
                .Add("Bank", Type.GetType("System.String"))
                .Add("Branch", Type.GetType("System.String"))
                .Add("Account", Type.GetType("System.String"))
            End With

            'Adding Header Table
            dsFlds.Tables.Add("TBLCONTROLDEF")
            'Adding ROW Section to Header Table
            CROW = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(CROW)

            ' TBLCONTROLDEF mirrors four hidden fields one to one: HDN_HDU_PK_ID, HDN_URL,
            ' HDNDynTlBrChange and HDNDisableAll are written to it and read back from it by the
            ' two copy functions.
            CCols = dsFlds.Tables("TBLCONTROLDEF").Columns
            With CCols
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            'Adding Header Table
            dsFlds.Tables.Add("TBLOMTASK")
            'Adding ROW Section to Header Table
            CROW = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(CROW)

            ' Nothing in this class reads controls into or out of TBLOMTASK. The table only gets
            ' these columns and one empty row here, and the whole DataSet is passed to
            ' ProcClearOMTaskDS and FnGetOMTaskGroup.
            CCols = dsFlds.Tables("TBLOMTASK").Columns
            With CCols
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function to Read data from Fields & Datagrids(including DS) into the respective datasets/variables
    Function FnAssignToDataset()
        Try
            Dim CROW, CROW1, CROW3, EROW, EROW3 As DataRow

            ' The guard re-creates row 0 if the table has been emptied. It does not create the
            ' table, so if dsFlds or the table is missing, this line throws a
            ' NullReferenceException.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                CROW = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(CROW)
            End If
            ' Only row 0 is ever read or written, so the DataSet carries exactly one agent record
            ' at a time.
            EROW = dsFlds.Tables("SAM_tDSAgentMst").Rows(0)

            ' CHKPrimary goes through FnRtnBlnValue instead of a Text property. The result lands
            ' in a String column, so FnSetBlnValue in FnRetriveFromDs has to accept that same
            ' stored form.
            EROW("CHKPrimary") = FnRtnBlnValue(CHKPrimary)
            EROW("DBrID") = DTXTBrID.Text.ToString
            EROW("BrID") = TXTBrID.Text.ToString
            EROW("DAgentID") = DTXTAgentID.Text.ToString
            EROW("AgentID") = TXTAgentID.Text.ToString
            EROW("AgentName") = TXTAgentName.Text.ToString
            ' The selected item's Value, not its display text, is stored, because FnRetriveFromDs
            ' restores the choice with FindByValue.
            EROW("AgentStatus") = CBOAgentStatus.SelectedItem.Value.ToString
            EROW("JoinDate") = TTDJoinDate.Text.ToString
            EROW("ExpiryDate") = TTDExpiryDate.Text.ToString
            EROW("TDSLimit") = TXTTDSLimit.Text.ToString
            EROW("TDSRate") = TXTTDSRate.Text.ToString
            EROW("DOB") = TTDDOB.Text.ToString
            EROW("PAN") = TXTPANNO.Text.ToString
            EROW("Addr1") = TXTAddress1.Text.ToString
            EROW("Addr2") = TXTAddress2.Text.ToString
            EROW("Addr3") = TXTAddress3.Text.ToString
            EROW("FY2") = TXTFY2.Text.ToString
            EROW("FY3") = TXTFY3.Text.ToString
            EROW("FY4") = TXTFY4.Text.ToString
            EROW("FY5") = TXTFY5.Text.ToString
            EROW("FY1") = TXTFY1.Text.ToString
            EROW("FY6") = TXTFY6.Text.ToString
            EROW("ProofID") = TXTProof.Text.ToString
            EROW("LFName") = TXTFatherName.Text.ToString
            EROW("City") = TXTCity.Text.ToString
            EROW("State") = TXTState.Text.ToString
            EROW("Pincode") = TXTPincode.Text.ToString
            EROW("Mobile") = TXTMobile.Text.ToString
            EROW("Fax") = TXTFax.Text.ToString
            EROW("Email") = TXTEmail.Text.ToString
            EROW("Bank") = TXTBank.Text.ToString
            EROW("Branch") = TXTBranch.Text.ToString
            EROW("Account") = TXTAcctno.Text.ToString
            EROW("Residential") = CBOResidential.SelectedItem.Value.ToString
            EROW("LBRID") = TXTLimitBRID.Text.ToString
            EROW("ConstiCode") = TXTConstCode.Text.ToString
            ' The grid's values are pulled after all header fields are set. GetRecCnt fills the
            ' Int32 column, so it must yield something convertible to Int32 or the assignment
            ' throws.
            EROW("DSADet_GrdXml") = GRDDSADet.GetGridXml
            EROW("DSADet_TotXml") = GRDDSADet.GetTotXml
            EROW("DSADet_DelRows") = GRDDSADet.GetDelRows
            EROW("DSADet_GridRecCnt") = GRDDSADet.GetRecCnt
            ' This is the same missing-row guard as above, applied to the control-state table
            ' before its row 0 is overwritten from the hidden fields.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                CROW3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(CROW3)
            End If
            EROW3 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            EROW3("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            EROW3("URL") = HDN_URL.Value.ToString
            EROW3("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
            EROW3("DisableAll") = HDNDisableAll.Value.ToString
            ' Only a row is ensured here, with no control values copied in, before the whole
            ' DataSet goes to ProcClearOMTaskDS. That call comes last, after every table has its
            ' row 0.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                CROW1 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(CROW1)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function to Read data from Dataset and Set the data in Fields
    Function FnRetriveFromDs()
        Try
            Dim CROW, CROW3, EROW, EROW3, GROW As DataRow

            ' The four status labels come from FnRtnColValue with "ev…" names rather than from the
            ' tables built in FnInitDataset, so they are filled even when the record row is blank.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' If the row is missing, a blank one is added. Every field then comes back as DBNull,
            ' and what the controls show depends on how FnChkDBNull converts DBNull for the
            ' requested type name.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                CROW = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(CROW)
            End If
            EROW = dsFlds.Tables("SAM_tDSAgentMst").Rows(0)

            FnSetBlnValue(CHKPrimary, FnChkDBNull(EROW("CHKPrimary"), "String"))
            DTXTBrID.Text = FnChkDBNull(EROW("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(EROW("BrID"), "String")
            DTXTAgentID.Text = FnChkDBNull(EROW("DAgentID"), "String")
            TXTAgentID.Text = FnChkDBNull(EROW("AgentID"), "String")
            TXTAgentName.Text = FnChkDBNull(EROW("AgentName"), "String")
            ' ClearSelection runs first so the list ends with only the stored item selected.
            ' FindByValue returns Nothing when no item has the stored value, and setting Selected
            ' on Nothing throws, which is rethrown to the caller.
            CBOAgentStatus.ClearSelection()
            CBOAgentStatus.Items.FindByValue(FnChkDBNull(EROW("AgentStatus"), "String")).Selected = True
            TTDJoinDate.Text = FnChkDBNull(EROW("JoinDate"), "String")
            TTDExpiryDate.Text = FnChkDBNull(EROW("ExpiryDate"), "String")
            TXTTDSLimit.Text = FnChkDBNull(EROW("TDSLimit"), "String")
            TXTTDSRate.Text = FnChkDBNull(EROW("TDSRate"), "String")
            TTDDOB.Text = FnChkDBNull(EROW("DOB"), "String")
            TXTPANNO.Text = FnChkDBNull(EROW("PAN"), "String")
            TXTAddress1.Text = FnChkDBNull(EROW("Addr1"), "String")
            TXTAddress2.Text = FnChkDBNull(EROW("Addr2"), "String")
            TXTAddress3.Text = FnChkDBNull(EROW("Addr3"), "String")
            TXTFY2.Text = FnChkDBNull(EROW("FY2"), "String")
            TXTFY3.Text = FnChkDBNull(EROW("FY3"), "String")
            TXTFY4.Text = FnChkDBNull(EROW("FY4"), "String")
            TXTFY5.Text = FnChkDBNull(EROW("FY5"), "String")
            TXTFY1.Text = FnChkDBNull(EROW("FY1"), "String")
            TXTFY6.Text = FnChkDBNull(EROW("FY6"), "String")
            TXTProof.Text = FnChkDBNull(EROW("ProofID"), "String")
            TXTFatherName.Text = FnChkDBNull(EROW("LFName"), "String")
            TXTCity.Text = FnChkDBNull(EROW("City"), "String")
            TXTState.Text = FnChkDBNull(EROW("State"), "String")
            TXTPincode.Text = FnChkDBNull(EROW("Pincode"), "String")
            TXTMobile.Text = FnChkDBNull(EROW("Mobile"), "String")
            TXTFax.Text = FnChkDBNull(EROW("Fax"), "String")
            TXTEmail.Text = FnChkDBNull(EROW("Email"), "String")
            TXTBank.Text = FnChkDBNull(EROW("Bank"), "String")
            TXTBranch.Text = FnChkDBNull(EROW("Branch"), "String")
            TXTAcctno.Text = FnChkDBNull(EROW("Account"), "String")
            CBOResidential.ClearSelection()
            ' The same rule applies here: a Residential value with no matching list item,
            ' including a blank from a new row, makes this line throw unless the list has an item
            ' with that value.
            CBOResidential.Items.FindByValue(FnChkDBNull(EROW("Residential"), "String")).Selected = True
            TXTLimitBRID.Text = FnChkDBNull(EROW("LBRID"), "String")
            TXTConstCode.Text = FnChkDBNull(EROW("ConstiCode"), "String")
            ' Writing the four stored values back into GRDDSADet's members reverses what
            ' FnAssignToDataset read from them. The record count is fetched with "Int32" to match
            ' its column.
            GRDDSADet.GetGridXml = FnChkDBNull(EROW("DSADet_GrdXml"), "String")
            GRDDSADet.GetTotXml = FnChkDBNull(EROW("DSADet_TotXml"), "String")
            GRDDSADet.GetDelRows = FnChkDBNull(EROW("DSADet_DelRows"), "String")
            GRDDSADet.GetRecCnt = FnChkDBNull(EROW("DSADet_GridRecCnt"), "Int32")

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                CROW3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(CROW3)
            End If
            ' Restoring the hidden fields from row 0 lets the next FnAssignToDataset call read the
            ' same values back, so this state round-trips through the page.
            EROW3 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(EROW3("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(EROW3("URL"), "String")
            HDNDynTlBrChange.Value = FnChkDBNull(EROW3("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(EROW3("DisableAll"), "String")

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                GROW = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(GROW)
            End If
            ' FnGetOMTaskGroup runs last, after the task table is sure to have a row and after all
            ' controls and hidden fields are filled from the DataSet.
            FnGetOMTaskGroup(dsFlds)

        Catch ex As Exception
            Throw
        End Try

    End Function

    'Functions to Clear Parent/Child Page Fields
    Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This blanks the non-key fields, the four hidden fields, VTXTConstCode and both lists'
    ''' selections, and clears the grid through ClearGrid. It leaves DTXTBrID, TXTBrID, DTXTAgentID,
    ''' TXTAgentID and CHKPrimary as they are.
    ''' </summary>
    Function FnClearCtls()
        Try
            TXTAgentName.Text = ""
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
            TXTPANNO.Text = ""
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
            GRDDSADet.ClearGrid()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This blanks the branch and agent ID pairs plus the address, FY, proof, contact and bank
    ''' fields. It does not touch TXTAgentName, status, join and expiry dates, TDS limit and rate,
    ''' Residential, the hidden fields or the grid. Calling both clear functions therefore covers
    ''' every listed field except CHKPrimary.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTAgentID.Text = ""
            TXTAgentID.Text = ""
            TTDDOB.Text = ""
            TXTPANNO.Text = ""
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


        Catch ex As Exception
            Throw
        End Try
    End Function
    'Function to Focus To First Control
    Function FnFocusToFirstCtl()
        Try
            ' In either case focus goes to TXTAgentName, and only while that control is enabled;
            ' otherwise no SetFocus call is made.
            If IsChildPage Then
                If TXTAgentName.Enabled Then SetFocus("TXTAgentName")
            Else
                If TXTAgentName.Enabled Then SetFocus("TXTAgentName")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function


End Class
