' Keeps the leave-entry form and an in-memory DataSet, dsFlds, in step with each other.
' FnInitDataset builds four one-row tables: leave fields, state of the GRDLevGrd grid, hidden
' definition values, and a task table. FnAssignToDataset copies control values into row 0 of each
' table, and FnRetriveFromDs copies row 0 back into the controls. Both of those methods look
' tables up by name and row 0, so FnInitDataset, or a DataSet with the same table names, must come
' first. The clear and enable helpers reset or toggle fixed groups of controls, with key controls
' handled apart from the rest.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.Common

Imports TTUtils
Imports Microsoft.VisualBasic

#End Region
Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page


#Region "Methods"

    ''' <summary>
    ''' Replaces dsFlds with a fresh DataSet named DETAIL holding four tables. Each table gets
    ''' exactly one blank row, so later code can always address Rows(0).
    ''' </summary>
    Function FnInitDataset()
        Try
            ' Assigning a new DataSet discards everything held before, so calling this after
            ' FnAssignToDataset loses the values it copied.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

#Region "Fields"
            dsFlds.Tables.Add("SAM_tEmpLeave")

            Dim TDR As DataRow
            Dim TDT As DataColumnCollection
            ' The row is added before any columns exist. Columns added afterwards take their
            ' default value in that existing row, which is DBNull, so every field of a freshly
            ' initialised row reads back as DBNull until assigned.
            TDR = dsFlds.Tables("SAM_tEmpLeave").NewRow
            dsFlds.Tables("SAM_tEmpLeave").Rows.Add(TDR)
            TDT = dsFlds.Tables("SAM_tEmpLeave").Columns
            With TDT
                ' Every leave column is a String except EncshAmt. Dates and day counts are
                ' therefore held exactly as typed in the controls, with no parsing or validation
                ' at this layer.
                .Add("DBranchID", System.Type.GetType("System.String"))
                .Add("BranchID", System.Type.GetType("System.String"))
                .Add("EmpType", System.Type.GetType("System.String"))
                .Add("DEmpNo", System.Type.GetType("System.String"))
                .Add("EmpNo", System.Type.GetType("System.String"))
                .Add("LeaveID", System.Type.GetType("System.String"))
                .Add("LevTyp", System.Type.GetType("System.String"))
                .Add("BalDt", System.Type.GetType("System.String"))
                .Add("BalDays", System.Type.GetType("System.String"))
                .Add("FrmDt", System.Type.GetType("System.String"))
                .Add("ToDt", System.Type.GetType("System.String"))
                .Add("NoDays", System.Type.GetType("System.String"))
                .Add("AppliDt", System.Type.GetType("System.String"))
                .Add("SancDt", System.Type.GetType("System.String"))
                .Add("SancBy", System.Type.GetType("System.String"))
                .Add("UnavailLev", System.Type.GetType("System.String"))
                .Add("EncshLev", System.Type.GetType("System.String"))
                .Add("EncshDt", System.Type.GetType("System.String"))
                ' EncshAmt is Double because FnAssignToDataset fills it from
                ' TTCEncshAmt.NumericValue rather than from a Text property.
                .Add("EncshAmt", System.Type.GetType("System.Double"))
                .Add("BalFrcDays", System.Type.GetType("System.String"))
                .Add("LFCDt", System.Type.GetType("System.String"))
                .Add("LFCDays", System.Type.GetType("System.String"))
                .Add("NoInYrs", System.Type.GetType("System.String"))
                .Add("SLCrdtDt", System.Type.GetType("System.String"))
                .Add("SLCrdtEndDt", System.Type.GetType("System.String"))
                .Add("PayTyp", System.Type.GetType("System.String"))
                .Add("Remarks", System.Type.GetType("System.String"))
                .Add("HoldayDt", System.Type.GetType("System.String"))
                .Add("Interday", System.Type.GetType("System.String"))
                .Add("Prefix", System.Type.GetType("System.String"))
                .Add("PrefixDt", System.Type.GetType("System.String"))
                .Add("Sufix", System.Type.GetType("System.String"))
                .Add("SufixDt", System.Type.GetType("System.String"))
                .Add("BalnDays", System.Type.GetType("System.String"))
            End With
#End Region

#Region "Controls"
            ' TBLCONTROL carries the GRDLevGrd grid's state between requests: its grid XML, totals
            ' XML, deleted-row list and record count.
            dsFlds.Tables.Add("TBLCONTROL")

            Dim TCTR As DataRow
            Dim TCTT As DataColumnCollection
            TCTR = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(TCTR)
            TCTT = dsFlds.Tables("TBLCONTROL").Columns
            With TCTT
                .Add("LevGrd_GrdXml", System.Type.GetType("System.String"))
                .Add("LevGrd_TotXml", System.Type.GetType("System.String"))
                .Add("LevGrd_DelRows", System.Type.GetType("System.String"))
                ' The record count is the only Int32 column, matching the "Int32" hint
                ' FnRetriveFromDs passes to FnChkDBNull when reading it back.
                .Add("LevGrd_GridRecCnt", System.Type.GetType("System.Int32"))
            End With
#End Region

#Region "DataControls"
            ' TBLCONTROLDEF mirrors the four hidden fields HDN_HDU_PK_ID, HDN_URL,
            ' HdnDynTlBrChange and HDNDisableAll.
            dsFlds.Tables.Add("TBLCONTROLDEF")

            Dim TDDR As DataRow
            Dim TDDT As DataColumnCollection
            TDDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TDDR)
            TDDT = dsFlds.Tables("TBLCONTROLDEF").Columns
            With TDDT
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
#End Region

            'Add Level and Task Data Columns
            dsFlds.Tables.Add("TBLOMTASK") 'Table Name should be TBLOMTASK
            ' As with the other tables, one empty row is created here. FnAssignToDataset and
            ' FnRetriveFromDs only ensure that this row exists, then hand the whole DataSet to
            ' ProcClearOMTaskDS or FnGetOMTaskGroup.
            Dim TDOMTR As DataRow
            Dim TDOMTT As DataColumnCollection
            TDOMTR = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(TDOMTR)
            TDOMTT = dsFlds.Tables("TBLOMTASK").Columns
            With TDOMTT
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))

            End With

        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, so any
            ' failure reaches the caller unchanged. The same pattern repeats in every method
            ' below.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of each table, overwriting whatever was there.
    ''' If dsFlds or one of its tables is missing, the Tables lookup yields Nothing and the method
    ''' throws, so the DataSet must already be built.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ' Guard: if the row was removed, a blank one is added so that Rows(0) below cannot go
            ' out of range. The same check precedes each table.
            If dsFlds.Tables("SAM_tEmpLeave").Rows.Count <= 0 Then
                Dim TDR As DataRow
                TDR = dsFlds.Tables("SAM_tEmpLeave").NewRow
                dsFlds.Tables("SAM_tEmpLeave").Rows.Add(TDR)
            End If
            ' The D-prefixed controls (DTXTBranchID, DTXTEmpNo) are stored alongside their plain
            ' counterparts in separate columns. Both values travel through the DataSet.
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("DBranchID") = DTXTBranchID.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("BranchID") = TXTBranchID.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("DEmpNo") = DTXTEmpNo.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("EmpNo") = TXTEmpNo.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("LeaveID") = TXTLeaveID.Text.ToString
            ' SelectedItem is Nothing when a list has no selection, and .Value would then throw.
            ' Each of the four drop-downs (LevTyp, PayTyp, Prefix, Sufix) must therefore have a
            ' selected item when this runs.
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("LevTyp") = CBOLevTyp.SelectedItem.Value.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("BalDt") = TTDBalDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("BalDays") = TXTBalDays.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("FrmDt") = TTDFrmDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("ToDt") = TTDToDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("NoDays") = TXTNoDays.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("AppliDt") = TTDAppliDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("SancDt") = TTDSancDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("SancBy") = TxtSancBy.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("UnavailLev") = TXTUnavailLev.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("EncshLev") = TXTEncshLev.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("EncshDt") = TTDEncshDt.Text.ToString
            ' The only non-text assignment. The numeric value goes straight into the Double
            ' column, so an empty amount is stored however NumericValue reports it, not as an
            ' empty string.
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("EncshAmt") = TTCEncshAmt.NumericValue
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("BalFrcDays") = TXTBalFrcDays.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("LFCDt") = TTDLFCDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("LFCDays") = TXTLFCDays.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("NoInYrs") = TXTNoInYrs.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("SLCrdtDt") = TTDSLCrdtDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("SLCrdtEndDt") = TTDSLCrdtEndDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("PayTyp") = CBOPayTyp.SelectedItem.Value.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("Remarks") = TXTRemarks.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("HoldayDt") = TXTHoldayDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("Interday") = TXTInterday.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("Prefix") = CBOPrefix.SelectedItem.Value.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("PrefixDt") = TTDPrefixDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("Sufix") = CBOSufix.SelectedItem.Value.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("SufixDt") = TTDSufixDt.Text.ToString
            dsFlds.Tables("SAM_tEmpLeave").Rows(0).Item("BalnDays") = TXTBalnDays.Text.ToString

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim TDR As DataRow
                TDR = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TDR)
            End If
            ' Reads the grid's serialised state through its Get* properties. FnRetriveFromDs
            ' writes the same four values back through those properties to rebuild the grid.
            dsFlds.Tables("TBLCONTROL").Rows(0).Item("LevGrd_GrdXml") = GRDLevGrd.GetGridXml
            dsFlds.Tables("TBLCONTROL").Rows(0).Item("LevGrd_TotXml") = GRDLevGrd.GetTotXml
            dsFlds.Tables("TBLCONTROL").Rows(0).Item("LevGrd_DelRows") = GRDLevGrd.GetDelRows
            dsFlds.Tables("TBLCONTROL").Rows(0).Item("LevGrd_GridRecCnt") = GRDLevGrd.GetRecCnt

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim TDDR As DataRow
                TDDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TDDR)
            End If
            dsFlds.Tables("TBLCONTROLDEF").Rows(0).Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            dsFlds.Tables("TBLCONTROLDEF").Rows(0).Item("URL") = HDN_URL.Value.ToString
            dsFlds.Tables("TBLCONTROLDEF").Rows(0).Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            dsFlds.Tables("TBLCONTROLDEF").Rows(0).Item("DisableAll") = HDNDisableAll.Value.ToString

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim TDR As DataRow
                TDR = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TDR)
            End If
            ' Runs after the TBLOMTASK row is guaranteed to exist, so ProcClearOMTaskDS always
            ' receives a DataSet with all four tables populated.
            Call ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The reverse of FnAssignToDataset: fills the status bar, the controls, the grid and the
    ''' hidden fields from row 0. Every cell passes through FnChkDBNull with a type hint, because
    ''' unassigned cells hold DBNull.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The four status-bar texts come from FnRtnColValue, not from the tables handled
            ' below, so they are set even if those tables are empty.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' When the table has no row, a new one is added whose cells are all DBNull. The
            ' controls are then filled from whatever FnChkDBNull returns for DBNull.
            If dsFlds.Tables("SAM_tEmpLeave").Rows.Count <= 0 Then
                Dim TDR As DataRow
                TDR = dsFlds.Tables("SAM_tEmpLeave").NewRow
                dsFlds.Tables("SAM_tEmpLeave").Rows.Add(TDR)
            End If
            With dsFlds.Tables("SAM_tEmpLeave").Rows(0)
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                TXTBranchID.Text = FnChkDBNull(.Item("BranchID"), "String")
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                TXTLeaveID.Text = FnChkDBNull(.Item("LeaveID"), "String")
                ' ClearSelection comes first so only one item ends up selected, since a
                ' DropDownList rejects multiple selected items. FindByValue returns Nothing when
                ' the stored value matches no item, so the stored LevTyp must be one of the list's
                ' values or the next line throws.
                CBOLevTyp.ClearSelection()
                CBOLevTyp.Items.FindByValue(FnChkDBNull(.Item("LevTyp"), "String")).Selected = True
                TTDBalDt.Text = FnChkDBNull(.Item("BalDt"), "String")
                TXTBalDays.Text = FnChkDBNull(.Item("BalDays"), "String")
                TTDFrmDt.Text = FnChkDBNull(.Item("FrmDt"), "String")
                TTDToDt.Text = FnChkDBNull(.Item("ToDt"), "String")
                TXTNoDays.Text = FnChkDBNull(.Item("NoDays"), "String")
                TTDAppliDt.Text = FnChkDBNull(.Item("AppliDt"), "String")
                TTDSancDt.Text = FnChkDBNull(.Item("SancDt"), "String")
                TxtSancBy.Text = FnChkDBNull(.Item("SancBy"), "String")
                TXTUnavailLev.Text = FnChkDBNull(.Item("UnavailLev"), "String")
                TXTEncshLev.Text = FnChkDBNull(.Item("EncshLev"), "String")
                TTDEncshDt.Text = FnChkDBNull(.Item("EncshDt"), "String")
                ' The Double amount is read with the "Double" hint and placed in the control's
                ' Text, the counterpart of the NumericValue read in FnAssignToDataset.
                TTCEncshAmt.Text = FnChkDBNull(.Item("EncshAmt"), "Double")
                TXTBalFrcDays.Text = FnChkDBNull(.Item("BalFrcDays"), "String")
                TTDLFCDt.Text = FnChkDBNull(.Item("LFCDt"), "String")
                TXTLFCDays.Text = FnChkDBNull(.Item("LFCDays"), "String")
                TXTNoInYrs.Text = FnChkDBNull(.Item("NoInYrs"), "String")
                TTDSLCrdtDt.Text = FnChkDBNull(.Item("SLCrdtDt"), "String")
                TTDSLCrdtEndDt.Text = FnChkDBNull(.Item("SLCrdtEndDt"), "String")
                CBOPayTyp.ClearSelection()
                ' Same select pattern as LevTyp. PayTyp, Prefix and Sufix each need a stored value
                ' that exists among their list items.
                CBOPayTyp.Items.FindByValue(FnChkDBNull(.Item("PayTyp"), "String")).Selected = True
                TXTRemarks.Text = FnChkDBNull(.Item("Remarks"), "String")
                TXTHoldayDt.Text = FnChkDBNull(.Item("HoldayDt"), "String")
                TXTInterday.Text = FnChkDBNull(.Item("Interday"), "String")
                CBOPrefix.ClearSelection()
                CBOPrefix.Items.FindByValue(FnChkDBNull(.Item("Prefix"), "String")).Selected = True
                TTDPrefixDt.Text = FnChkDBNull(.Item("PrefixDt"), "String")
                CBOSufix.ClearSelection()
                CBOSufix.Items.FindByValue(FnChkDBNull(.Item("Sufix"), "String")).Selected = True
                TTDSufixDt.Text = FnChkDBNull(.Item("SufixDt"), "String")
                TXTBalnDays.Text = FnChkDBNull(.Item("BalnDays"), "String")
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim TDR As DataRow
                TDR = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TDR)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Assigning to the Get* properties restores the grid from the XML saved by
                ' FnAssignToDataset. The record count uses the "Int32" hint to match its column
                ' type.
                GRDLevGrd.GetGridXml = FnChkDBNull(.Item("LevGrd_GrdXml"), "String")
                GRDLevGrd.GetTotXml = FnChkDBNull(.Item("LevGrd_TotXml"), "String")
                GRDLevGrd.GetDelRows = FnChkDBNull(.Item("LevGrd_DelRows"), "String")
                GRDLevGrd.GetRecCnt = FnChkDBNull(.Item("LevGrd_GridRecCnt"), "Int32")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim TDDR As DataRow
                TDDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TDDR)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim TDR As DataRow
                TDR = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TDR)
            End If
            ' Called only after the TBLOMTASK row is ensured. FnGetOMTaskGroup receives the whole
            ' DataSet, as ProcClearOMTaskDS does on the save side.
            Call FnGetOMTaskGroup(dsFlds)
            HdnFrcdays.Value = TXTBalFrcDays.Text
        Catch ex As Exception
            Throw
        End Try

    End Function
    Function FnClearParentFrmCtls()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Empties the grid and the non-key fields, plus all four hidden definition fields.
    ''' TXTBranchID, TXTEmpNo, the D-prefixed boxes, TXTLeaveID, CBOLevTyp and TTDBalDt keep their
    ''' values.
    ''' </summary>
    Function FnClearCtls()
        Try
            GRDLevGrd.ClearGrid()
            TXTBalDays.Text = ""
            TTDFrmDt.Text = ""
            TTDToDt.Text = ""
            TXTNoDays.Text = ""
            TTDAppliDt.Text = ""
            TTDSancDt.Text = ""
            TxtSancBy.Text = ""
            TXTUnavailLev.Text = ""
            TXTEncshLev.Text = ""
            TTDEncshDt.Text = ""
            TTCEncshAmt.Text = ""
            TXTBalFrcDays.Text = ""
            TTDLFCDt.Text = ""
            TXTLFCDays.Text = ""
            TXTNoInYrs.Text = ""
            TTDSLCrdtDt.Text = ""
            TTDSLCrdtEndDt.Text = ""
            ' ClearSelection unselects every item. A DropDownList then shows its first item as
            ' selected, so the list is left showing that item rather than a blank.
            CBOPayTyp.ClearSelection()
            TXTRemarks.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TXTHoldayDt.Text = ""
            TXTInterday.Text = ""
            CBOPrefix.ClearSelection()
            TTDPrefixDt.Text = ""
            CBOSufix.ClearSelection()
            TTDSufixDt.Text = ""
            TXTBalnDays.Text = ""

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
    ''' Of the key fields, only TXTLeaveID is cleared here. Branch and employee numbers stay, so a
    ''' new leave record can be entered for the same employee.
    ''' </summary>
    Function FnClearKeyCtls()
        Try

            TXTLeaveID.Text = ""

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Both branches do the same thing: focus goes to CBOLevTyp if it is enabled, whether or not
    ''' the page is a child page. When the list is disabled, focus is left unchanged.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOLevTyp.Enabled = True Then SetFocus("CBOLevTyp")
            Else
                If CBOLevTyp.Enabled = True Then SetFocus("CBOLevTyp")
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
    ''' <summary>
    ''' Sets Enabled on the grid and every editable non-key field. CBOLevTyp and TTDBalDt are also
    ''' toggled by FnEnableKeyCtls, so when both methods run, the later call decides those two
    ''' controls.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            GRDLevGrd.Enabled = Enabled
            ' The add-to-grid button exposes Disabled rather than Enabled, so the flag is
            ' inverted. Passing True enables the button.
            btnAddToGRDLevGrd.Disabled = Not Enabled
            CBOLevTyp.Enabled = Enabled
            TTDBalDt.Enabled = Enabled
            TXTBalDays.Enabled = Enabled
            TTDFrmDt.Enabled = Enabled
            TTDToDt.Enabled = Enabled
            TXTNoDays.Enabled = Enabled
            TTDAppliDt.Enabled = Enabled
            TTDSancDt.Enabled = Enabled
            TxtSancBy.Enabled = Enabled
            TXTUnavailLev.Enabled = Enabled
            TXTEncshLev.Enabled = Enabled
            TTDEncshDt.Enabled = Enabled
            TTCEncshAmt.Enabled = Enabled
            TXTBalFrcDays.Enabled = Enabled
            TTDLFCDt.Enabled = Enabled
            TXTLFCDays.Enabled = Enabled
            TXTNoInYrs.Enabled = Enabled
            TTDSLCrdtDt.Enabled = Enabled
            TTDSLCrdtEndDt.Enabled = Enabled
            CBOPayTyp.Enabled = Enabled
            TXTRemarks.Enabled = Enabled
            TXTHoldayDt.Enabled = Enabled
            TXTInterday.Enabled = Enabled
            CBOPrefix.Enabled = Enabled
            TTDPrefixDt.Enabled = Enabled
            CBOSufix.Enabled = Enabled
            TTDSufixDt.Enabled = Enabled
            TXTBalnDays.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try

    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try

    End Function
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try

    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Toggles the branch, employee and leave identifiers, together with the leave type and balance
    ''' date. Those last two also appear in FnEnableCtls, so callers must order the two calls to get
    ''' the state they want for those controls.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBranchID.Enabled = Enabled
            TXTEmpNo.Enabled = Enabled
            TXTLeaveID.Enabled = Enabled
            CBOLevTyp.Enabled = Enabled
            TTDBalDt.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try

    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

End Class
