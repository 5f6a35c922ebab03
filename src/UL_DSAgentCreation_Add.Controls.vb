' Moves one agent master record between the page's dataset dsFlds and its input controls, and sets
' how those controls are cleared, enabled and focused. FnRetriveFromDs fills the controls from the
' first row of the SAM_tDSAgentMst and TBLCONTROLDEF tables, adding an empty row first where a
' table has none, then hands the whole dataset to FnGetOMTaskGroup. FnClearCtls and FnClearKeyCtls
' blank two overlapping sets of fields, FnEnableCtls toggles the editable non-key controls, and
' FnFocusToFirstCtl moves focus to the agent name box. Each method wraps its body in a Try whose
' Catch rethrows, so errors reach the caller unchanged.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.String
Imports TTDataAccess

Imports OM.OM_TransactionManager
Imports TTText.TTTextUtil
Imports TTDateManager

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

#Region " Fn_Ctl Standards - Added during migration "

    ''' <summary>
    ''' Reads the master row field by field into the controls, fills the hidden fields from
    ''' TBLCONTROLDEF, and makes sure TBLOMTASK has a row before FnGetOMTaskGroup runs; being
    ''' declared without a return type, it returns Nothing.
    ''' </summary>
    Function FnRetriveFromDs() '1
        Try
            ' The four status labels are filled from FnRtnColValue by name rather than from the
            ' master row below, so they are set even when that table starts empty.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim DRSAM_tDSAgentMst As DataRow
            ' Guarantees that Rows(0) exists: on an empty table a new row holding only column
            ' defaults is added to the table, where it stays with RowState Added, and every
            ' control below is filled from it.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                DRSAM_tDSAgentMst = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(DRSAM_tDSAgentMst)
            End If
            ' Only the first row is used; any further rows in the table are ignored here.
            DRSAM_tDSAgentMst = dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
            ' Each column passes through FnChkDBNull with a target type name, "String" for almost
            ' every field and "Int32" for the grid record count, before it reaches a control.
            FnSetBlnValue(CHKPrimary, FnChkDBNull(DRSAM_tDSAgentMst("CHKPrimary"), "String")) 'CHKPrimary
            DTXTBrID.Text = FnChkDBNull(DRSAM_tDSAgentMst("DBrID"), "String") 'DBrID
            ' DirectCast succeeds only if the control is a TextBox or derives from one at run
            ' time; otherwise an InvalidCastException is raised and rethrown by the Catch.
            DirectCast(TXTBrID, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("BrID"), "String") 'BrID
            ' The selection is cleared first so that the value written to Text is not left
            ' standing beside an earlier selection.
            TTDBuilder.ClearSelection() 'Category
            TTDBuilder.Text = FnChkDBNull(DRSAM_tDSAgentMst("Category"), "String") 'Category
            ' DAgentID and AgentID are separate columns, so the display box and the input box for
            ' the agent can show different values; the branch pair at 31 and 32 works the same
            ' way.
            DTXTAgentID.Text = FnChkDBNull(DRSAM_tDSAgentMst("DAgentID"), "String") 'DAgentID
            DirectCast(TXTAgentID, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("AgentID"), "String") 'AgentID
            DirectCast(TXTAgentName, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("AgentName"), "String") 'AgentName
            CBOAgentStatus.ClearSelection() 'AgentStatus
            ' ClearSelection must come first, because setting Selected on a second item of a list
            ' control leaves two items selected. FindByValue matches the item Value exactly, so a
            ' stored "A" selects only an item whose Value is "A".
            CBOAgentStatus.Items.FindByValue(FnChkDBNull(DRSAM_tDSAgentMst("AgentStatus"), "String")).Selected = True 'AgentStatus
            TTDJoinDate.Text = FnChkDBNull(DRSAM_tDSAgentMst("JoinDate"), "String") 'JoinDate
            ' The expiry date goes into a label, so it is shown as stored and is not entered by
            ' the user on this form.
            LBLExpiryDate.Text = FnChkDBNull(DRSAM_tDSAgentMst("ExpiryDate"), "String") 'ExpiryDate
            DirectCast(TXTTDSLimit, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("TDSLimit"), "String") 'TDSLimit
            ' The Tenure column feeds the box named TXTMonth; the column name, not the control
            ' name, decides which value is loaded.
            DirectCast(TXTMonth, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Tenure"), "String") 'Tenure
            DirectCast(TXTADHARNO, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Adharno"), "String") 'Adharno
            DirectCast(TXTTDSRate, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("TDSRate"), "String") 'TDSRate
            TTDDOB.Text = FnChkDBNull(DRSAM_tDSAgentMst("DOB"), "String") 'DOB
            DirectCast(TXTPANNO, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("PAN"), "String") 'PAN
            DirectCast(TXTAddress1, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Addr1"), "String") 'Addr1
            DirectCast(TXTAddress2, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Addr2"), "String") 'Addr2
            DirectCast(TXTAddress3, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Addr3"), "String") 'Addr3
            DirectCast(TXTResAdd1, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("resAddr1"), "String") 'resAddr1
            DirectCast(TXTResAdd2, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("resAddr2"), "String") 'resAddr2
            DirectCast(TXTResAdd3, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("resAddr3"), "String") 'resAddr3
            DirectCast(TXTFY2, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("FY2"), "String") 'FY2
            DirectCast(TXTFY3, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("FY3"), "String") 'FY3
            DirectCast(TXTFY4, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("FY4"), "String") 'FY4
            DirectCast(TXTFY5, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("FY5"), "String") 'FY5
            DirectCast(TXTFY1, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("FY1"), "String") 'FY1
            DirectCast(TXTFY6, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("FY6"), "String") 'FY6
            DirectCast(TXTProof, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("ProofID"), "String") 'ProofID
            DirectCast(TXTAddproofid, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("AddrProofID"), "String") 'AddrProofID
            ' The LFName column is shown in TXTFatherName.
            DirectCast(TXTFatherName, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("LFName"), "String") 'LFName
            DirectCast(TXTCity, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("City"), "String") 'City
            DirectCast(TXTRescity, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("resCity"), "String") 'resCity
            DirectCast(TXTState, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("State"), "String") 'State
            DirectCast(TXTResstate, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("resState"), "String") 'resState
            DirectCast(TXTPincode, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Pincode"), "String") 'Pincode
            DirectCast(TXTRespin, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("resPincode"), "String") 'resPincode
            DirectCast(TXTMobile, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Mobile"), "String") 'Mobile
            DirectCast(TXTFax, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Fax"), "String") 'Fax
            TXTEmail.Text = FnChkDBNull(DRSAM_tDSAgentMst("Email"), "String") 'Email
            DirectCast(TXTBank, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Bank"), "String") 'Bank
            DirectCast(TXTBranch, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Branch"), "String") 'Branch
            DirectCast(TXTAcctno, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("Account"), "String") 'Account
            DirectCast(TXTGSTNO, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("GSTNO"), "String") 'GSTNO
            DirectCast(TXTTxnID, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("TxnID"), "String") 'TxnID
            DirectCast(TXTTxnBrID, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("TxnBrID"), "String") 'TxnBrID
            TTDTxnDate.Text = FnChkDBNull(DRSAM_tDSAgentMst("TxnDate"), "String") 'TxnDate
            CBOResidential.ClearSelection() 'Residential
            ' The same clear-then-select pattern applies to the four dropdowns from here to 86;
            ' note that the Residential1 column drives CBOAddressproof.
            CBOResidential.Items.FindByValue(FnChkDBNull(DRSAM_tDSAgentMst("Residential"), "String")).Selected = True 'Residential
            CBOAddressproof.ClearSelection() 'Residential1
            CBOAddressproof.Items.FindByValue(FnChkDBNull(DRSAM_tDSAgentMst("Residential1"), "String")).Selected = True 'Residential1
            CBOTDSApplic.ClearSelection() 'Tdsapplic
            CBOTDSApplic.Items.FindByValue(FnChkDBNull(DRSAM_tDSAgentMst("Tdsapplic"), "String")).Selected = True 'Tdsapplic
            CBOGSTApplic.ClearSelection() 'Gstapplic
            CBOGSTApplic.Items.FindByValue(FnChkDBNull(DRSAM_tDSAgentMst("Gstapplic"), "String")).Selected = True 'Gstapplic
            DirectCast(TXTLimitBRID, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("LBRID"), "String") 'LBRID
            DirectCast(TXTConstCode, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("ConstiCode"), "String") 'ConstiCode
            ' The detail grid is restored from four columns of the master row: its row XML, totals
            ' XML, deleted-row list and record count. Only the count at 92 is converted as Int32.
            GRDDSADet.GetGridXml = FnChkDBNull(DRSAM_tDSAgentMst("DSADet_GrdXml"), "String")   'DSADet_GridXml on evEventGrdXml of DSADet GRD
            GRDDSADet.GetTotXml = FnChkDBNull(DRSAM_tDSAgentMst("DSADet_TotXml"), "String")   'DSADet_GridXml on evEventGrdXml of DSADet GRD
            GRDDSADet.GetDelRows = FnChkDBNull(DRSAM_tDSAgentMst("DSADet_DelRows"), "String")   'DSADet_GridXml on evEventGrdXml of DSADet GRD
            GRDDSADet.GetRecCnt = FnChkDBNull(DRSAM_tDSAgentMst("DSADet_GridRecCnt"), "Int32")   'DSADet_GridXml on evEventGrdXml of DSADet GRD
            DirectCast(TXTEnrollno, TextBox).Text = FnChkDBNull(DRSAM_tDSAgentMst("enrollno"), "String") 'enrollno
            ' Drops only the local reference; the row itself stays in dsFlds.
            DRSAM_tDSAgentMst = Nothing

            Dim DRTBLCONTROLDEF As DataRow
            ' The same empty-table guard as at 25 applies to TBLCONTROLDEF, whose first row
            ' supplies the four hidden fields below.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DRTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRTBLCONTROLDEF)
            End If
            DRTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' The hidden fields carry these values in the rendered page and return with each
            ' postback; FnClearCtls blanks them, but FnClearKeyCtls does not.
            HDN_HDU_PK_ID.Value = FnChkDBNull(DRTBLCONTROLDEF("HDU_PK_ID"), "String") 'HDU_PK_ID
            HDN_URL.Value = FnChkDBNull(DRTBLCONTROLDEF("URL"), "String") 'URL
            HDNDynTlBrChange.Value = FnChkDBNull(DRTBLCONTROLDEF("DynTlBrChange"), "String") 'DynTlBrChange
            HDNDisableAll.Value = FnChkDBNull(DRTBLCONTROLDEF("DisableAll"), "String") 'DisableAll
            DRTBLCONTROLDEF = Nothing

            Dim DrOMTask As DataRow
            ' TBLOMTASK is given a row when empty but none of its columns is read here; the guard
            ' runs before FnGetOMTaskGroup, so that call always sees at least one row in this
            ' table.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DrOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DrOMTask)
            End If
            'TO HAVE OM/WF TASK GROUP
            FnGetOMTaskGroup(dsFlds)
            '------------------------

            Exit Function
        Catch
            'RETHROW THE EXCEPTION TO THE CALLING FUNCTION / SUB
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls() '2
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the non-key fields, the hidden fields and the grid. It leaves the branch and agent
    ''' key boxes (DTXTBrID, TXTBrID, DTXTAgentID, TXTAgentID) and CHKPrimary unchanged, so the
    ''' current key stays on screen.
    ''' </summary>
    Function FnClearCtls() '3
        Try
            DirectCast(TXTAgentName, TextBox).Text = "" 'AgentName
            ' A list control with no selection renders with its first item selected, so after
            ' clearing, the dropdowns show their first item rather than a blank.
            CBOAgentStatus.ClearSelection() 'AgentStatus
            TTDJoinDate.Text = "" 'JoinDate
            LBLExpiryDate.Text = "" 'ExpiryDate
            DirectCast(TXTTDSLimit, TextBox).Text = "" 'TDSLimit
            DirectCast(TXTMonth, TextBox).Text = "" 'Tenure
            DirectCast(TXTADHARNO, TextBox).Text = "" 'Adharno
            DirectCast(TXTTDSRate, TextBox).Text = "" 'TDSRate
            ' Only this clear method resets the hidden control-definition fields; FnRetriveFromDs
            ' refills them from TBLCONTROLDEF.
            HDN_HDU_PK_ID.Value = "" 'HDU_PK_ID
            HDN_URL.Value = "" 'URL
            HDNDynTlBrChange.Value = "" 'DynTlBrChange
            HDNDisableAll.Value = "" 'DisableAll
            TTDDOB.Text = "" 'DOB
            DirectCast(TXTPANNO, TextBox).Text = "" 'PAN
            DirectCast(TXTAddress1, TextBox).Text = "" 'Addr1
            DirectCast(TXTAddress2, TextBox).Text = "" 'Addr2
            DirectCast(TXTAddress3, TextBox).Text = "" 'Addr3
            DirectCast(TXTResAdd1, TextBox).Text = "" 'resAddr1
            DirectCast(TXTResAdd2, TextBox).Text = "" 'resAddr2
            DirectCast(TXTResAdd3, TextBox).Text = "" 'resAddr3
            DirectCast(TXTFY2, TextBox).Text = "" 'FY2
            DirectCast(TXTFY3, TextBox).Text = "" 'FY3
            DirectCast(TXTFY4, TextBox).Text = "" 'FY4
            DirectCast(TXTFY5, TextBox).Text = "" 'FY5
            DirectCast(TXTFY1, TextBox).Text = "" 'FY1
            DirectCast(TXTFY6, TextBox).Text = "" 'FY6
            DirectCast(TXTProof, TextBox).Text = "" 'ProofID
            DirectCast(TXTAddproofid, TextBox).Text = "" 'AddrProofID
            DirectCast(TXTLimitBRID, TextBox).Text = "" 'LBRID
            DirectCast(TXTConstCode, TextBox).Text = "" 'ConstiCode
            DirectCast(TXTFatherName, TextBox).Text = "" 'LFName
            DirectCast(TXTCity, TextBox).Text = "" 'City
            DirectCast(TXTRescity, TextBox).Text = "" 'resCity
            DirectCast(TXTState, TextBox).Text = "" 'State
            DirectCast(TXTResstate, TextBox).Text = "" 'resState
            DirectCast(TXTPincode, TextBox).Text = "" 'Pincode
            DirectCast(TXTRespin, TextBox).Text = "" 'resPincode
            DirectCast(TXTMobile, TextBox).Text = "" 'Mobile
            DirectCast(TXTFax, TextBox).Text = "" 'Fax
            TXTEmail.Text = "" 'Email
            DirectCast(TXTBank, TextBox).Text = "" 'Bank
            DirectCast(TXTBranch, TextBox).Text = "" 'Branch
            DirectCast(TXTAcctno, TextBox).Text = "" 'Account
            DirectCast(TXTGSTNO, TextBox).Text = "" 'GSTNO
            DirectCast(TXTTxnID, TextBox).Text = "" 'TxnID
            DirectCast(TXTTxnBrID, TextBox).Text = "" 'TxnBrID
            TTDTxnDate.Text = "" 'TxnDate
            ' VTXTConstCode is never filled by FnRetriveFromDs, but both clear methods blank it
            ' alongside TXTConstCode.
            VTXTConstCode.Text = ""
            CBOResidential.ClearSelection() 'Residential
            CBOAddressproof.ClearSelection() 'Residential1
            CBOTDSApplic.ClearSelection() 'Tdsapplic
            CBOGSTApplic.ClearSelection() 'Gstapplic
            ' The grid is reset through its own ClearGrid method; FnClearKeyCtls leaves the grid
            ' and its data untouched.
            GRDDSADet.ClearGrid()
            DirectCast(TXTEnrollno, TextBox).Text = "" 'enrollno
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls() '4
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the key boxes for branch and agent together with the personal, address,
    ''' financial-year, proof, contact, bank and transaction fields. It leaves the agent name,
    ''' status, join and expiry dates, TDS limit, tenure, Aadhaar and TDS rate boxes, the dropdowns,
    ''' the grid, the enrolment box and the hidden fields as they are.
    ''' </summary>
    Function FnClearKeyCtls() '5
        Try
            DTXTBrID.Text = "" 'DBrID
            DirectCast(TXTBrID, TextBox).Text = "" 'BrID
            DTXTAgentID.Text = "" 'DAgentID
            DirectCast(TXTAgentID, TextBox).Text = "" 'AgentID
            ' From here on the fields match those cleared in FnClearCtls, so calling both methods
            ' in either order gives the same result for them.
            TTDDOB.Text = "" 'DOB
            DirectCast(TXTPANNO, TextBox).Text = "" 'PAN
            DirectCast(TXTAddress1, TextBox).Text = "" 'Addr1
            DirectCast(TXTAddress2, TextBox).Text = "" 'Addr2
            DirectCast(TXTAddress3, TextBox).Text = "" 'Addr3
            DirectCast(TXTResAdd1, TextBox).Text = "" 'resAddr1
            DirectCast(TXTResAdd2, TextBox).Text = "" 'resAddr2
            DirectCast(TXTResAdd3, TextBox).Text = "" 'resAddr3
            DirectCast(TXTFY2, TextBox).Text = "" 'FY2
            DirectCast(TXTFY3, TextBox).Text = "" 'FY3
            DirectCast(TXTFY4, TextBox).Text = "" 'FY4
            DirectCast(TXTFY5, TextBox).Text = "" 'FY5
            DirectCast(TXTFY1, TextBox).Text = "" 'FY1
            DirectCast(TXTFY6, TextBox).Text = "" 'FY6
            DirectCast(TXTProof, TextBox).Text = "" 'ProofID
            DirectCast(TXTAddproofid, TextBox).Text = "" 'AddrProofID
            DirectCast(TXTLimitBRID, TextBox).Text = "" 'LBRID
            DirectCast(TXTConstCode, TextBox).Text = "" 'ConstiCode
            DirectCast(TXTFatherName, TextBox).Text = "" 'LFName
            DirectCast(TXTCity, TextBox).Text = "" 'City
            DirectCast(TXTRescity, TextBox).Text = "" 'resCity
            DirectCast(TXTState, TextBox).Text = "" 'State
            DirectCast(TXTResstate, TextBox).Text = "" 'resState
            DirectCast(TXTPincode, TextBox).Text = "" 'Pincode
            DirectCast(TXTRespin, TextBox).Text = "" 'resPincode
            DirectCast(TXTMobile, TextBox).Text = "" 'Mobile
            DirectCast(TXTFax, TextBox).Text = "" 'Fax
            TXTEmail.Text = "" 'Email
            DirectCast(TXTBank, TextBox).Text = "" 'Bank
            DirectCast(TXTBranch, TextBox).Text = "" 'Branch
            DirectCast(TXTAcctno, TextBox).Text = "" 'Account
            DirectCast(TXTGSTNO, TextBox).Text = "" 'GSTNO
            DirectCast(TXTTxnID, TextBox).Text = "" 'TxnID
            DirectCast(TXTTxnBrID, TextBox).Text = "" 'TxnBrID
            TTDTxnDate.Text = "" 'TxnDate
            VTXTConstCode.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to the agent name box on both the child-page and the normal path, and only when
    ''' that box is enabled; otherwise focus is left where it is.
    ''' </summary>
    Function FnFocusToFirstCtl() '6
        Try
            If IsChildPage Then
                ' SetFocus takes the control ID as a string, so renaming TXTAgentName requires
                ' changing this literal as well.
                If DirectCast(TXTAgentName, TextBox).Enabled Then SetFocus("TXTAgentName")
            Else
                If DirectCast(TXTAgentName, TextBox).Enabled Then SetFocus("TXTAgentName")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) '7
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the Enabled flag on the editable controls, including CHKPrimary, the grid and the
    ''' expiry label. The key boxes for branch and agent and the hidden fields are not listed, so
    ''' they keep whatever state they already have.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean) '8
        Try
            CHKPrimary.Enabled = Enabled
            GRDDSADet.Enabled = Enabled
            DirectCast(TXTAgentName, TextBox).Enabled = Enabled
            CBOAgentStatus.Enabled = Enabled
            TTDJoinDate.Enabled = Enabled
            ' A disabled label renders greyed out but keeps its text.
            LBLExpiryDate.Enabled = Enabled
            DirectCast(TXTTDSLimit, TextBox).Enabled = Enabled
            DirectCast(TXTMonth, TextBox).Enabled = Enabled
            DirectCast(TXTADHARNO, TextBox).Enabled = Enabled
            DirectCast(TXTTDSRate, TextBox).Enabled = Enabled
            TTDDOB.Enabled = Enabled
            DirectCast(TXTPANNO, TextBox).Enabled = Enabled
            DirectCast(TXTAddress2, TextBox).Enabled = Enabled
            DirectCast(TXTAddress3, TextBox).Enabled = Enabled
            DirectCast(TXTAddress1, TextBox).Enabled = Enabled
            DirectCast(TXTResAdd3, TextBox).Enabled = Enabled
            DirectCast(TXTResAdd2, TextBox).Enabled = Enabled
            DirectCast(TXTResAdd1, TextBox).Enabled = Enabled
            DirectCast(TXTFY2, TextBox).Enabled = Enabled
            DirectCast(TXTFY3, TextBox).Enabled = Enabled
            DirectCast(TXTFY4, TextBox).Enabled = Enabled
            DirectCast(TXTFY5, TextBox).Enabled = Enabled
            DirectCast(TXTFY1, TextBox).Enabled = Enabled
            DirectCast(TXTFY6, TextBox).Enabled = Enabled
            DirectCast(TXTProof, TextBox).Enabled = Enabled
            DirectCast(TXTAddproofid, TextBox).Enabled = Enabled
            DirectCast(TXTLimitBRID, TextBox).Enabled = Enabled
            DirectCast(TXTConstCode, TextBox).Enabled = Enabled
            DirectCast(TXTFatherName, TextBox).Enabled = Enabled
            DirectCast(TXTCity, TextBox).Enabled = Enabled
            DirectCast(TXTRescity, TextBox).Enabled = Enabled
            DirectCast(TXTState, TextBox).Enabled = Enabled
            DirectCast(TXTResstate, TextBox).Enabled = Enabled
            DirectCast(TXTPincode, TextBox).Enabled = Enabled
            DirectCast(TXTRespin, TextBox).Enabled = Enabled
            DirectCast(TXTMobile, TextBox).Enabled = Enabled
            DirectCast(TXTFax, TextBox).Enabled = Enabled
            TXTEmail.Enabled = Enabled
            DirectCast(TXTBank, TextBox).Enabled = Enabled
            DirectCast(TXTBranch, TextBox).Enabled = Enabled
            DirectCast(TXTAcctno, TextBox).Enabled = Enabled
            DirectCast(TXTGSTNO, TextBox).Enabled = Enabled
            DirectCast(TXTTxnID, TextBox).Enabled = Enabled
            DirectCast(TXTTxnBrID, TextBox).Enabled = Enabled
            TTDTxnDate.Enabled = Enabled
            CBOResidential.Enabled = Enabled
            CBOAddressproof.Enabled = Enabled
            CBOAddressproof.Enabled = Enabled
            CBOTDSApplic.Enabled = Enabled
            CBOGSTApplic.Enabled = Enabled
            ' The enrolment box is toggled here but never cleared by FnClearKeyCtls; only
            ' FnClearCtls blanks it.
            DirectCast(TXTEnrollno, TextBox).Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
