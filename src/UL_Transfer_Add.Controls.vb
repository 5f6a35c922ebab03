' Moves the values of a transfer-entry form between its web controls and a four-table DataSet,
' `dsFlds`, and sends that DataSet to the application layer. `FnInitDataset` builds the tables
' `TBLCONTROL`, `INT_tInstLdgrHdr`, `TBLCONTROLDEF` and `TBLOMTASK`, one row each. It must run
' before any other member here, because they all look the tables up by name. `FnAssignToDataset`
' copies the controls into row 0 of each table, and `FnRetriveFromDs` copies them back. The four
' request functions serialize the set through `objXmlMsg`, call `objOMan`, parse the reply into
' `ColnEntVar` and `dsFlds`, and then call `FnExecuteTask(False)`. The clear and enable functions
' reset or lock the same controls, using the tool mode held in `ToolTxt`.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class UL_Transfer_Add
    Inherits System.Web.UI.Page
#Region "Function which executes the task in Application Layerdue to the user actions(Save,Delete,Authosise,Unauthorise)"
    ''' <summary>
    ''' Runs the fetch round trip. Control values go into `dsFlds`, the set is turned into XML and
    ''' passed to `FnFetchFrmDB`, and element 1 of the reply is parsed back into `ColnEntVar` and
    ''' `dsFlds`. Element 0 is the return value. The reply array needs at least two elements, or
    ''' indexing it throws.
    ''' </summary>
    Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            ' The timestamp is written before `FuncSetXMLString` runs, so it is part of the
            ' request that goes out.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReply() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strOMReply(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strOMReply(0)
            ' `FnExecuteTask` runs only after the reply has been parsed back into `dsFlds`, so it
            ' sees the returned values rather than the ones that were sent.
            FnExecuteTask(False)
        Catch
            ' A bare `Throw` rethrows the original exception with its stack trace intact, so
            ' callers see the real failure point. The same pattern is used in every function
            ' below.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Goes through the same steps as `FnGetUnauthorised`, including the call to `FnFetchFrmDB`,
    ''' and returns element 0 of the reply.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMReply() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMReply(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrOMReply(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Goes through the same fetch sequence as the two functions above and returns element 0 of the
    ''' reply.
    ''' </summary>
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMReply() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMReply(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrOMReply(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Differs from the fetch functions only in calling `FnDeleteFrmDB`. Its reply is handled the
    ''' same way, and element 1 must exist.
    ''' </summary>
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
#Region "DataSet related events (set columns and add row)"
    ''' <summary>
    ''' Replaces `dsFlds` with a fresh set, so any values held from earlier are discarded. Each
    ''' table receives one empty row before its columns are defined. Columns added afterwards still
    ''' apply to that row, and its cells start as DBNull.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim Dtrow As DataRow
            Dim Dtcolmns As DataColumnCollection
            dsFlds = New DataSet
            ' If the set is written as XML, the DataSet name and the table names become the
            ' element names.
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            Dtrow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(Dtrow)
            Dtcolmns = dsFlds.Tables("TBLCONTROL").Columns
            With Dtcolmns
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("CHKForIDH", System.Type.GetType("System.String"))
                .Add("BOXML", System.Type.GetType("System.String"))
                ' `HdrCnt` and `GetGridRowsCnt` are `Int32` columns, so the grid must supply
                ' values that convert to integers, or the assignment in `FnAssignToDataset`
                ' throws.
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
            Dtcolmns = dsFlds.Tables("INT_tInstLdgrHdr").Columns
            With Dtcolmns
                .Add("DOprID", System.Type.GetType("System.String"))
                .Add("OprID", System.Type.GetType("System.String"))
                .Add("BusnDt", System.Type.GetType("System.String"))
                ' `InsGrpID` is the only `Double` column in this table. It receives
                ' `TTNInsGrpID.NumericValue`, and every other column here holds text.
                .Add("InsGrpID", System.Type.GetType("System.Double"))
                .Add("CyID", System.Type.GetType("System.String"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
                .Add("DepreAmt", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dtrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Dtrow)
            Dtcolmns = dsFlds.Tables("TBLCONTROLDEF").Columns
            With Dtcolmns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLOMTASK")
            Dtrow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(Dtrow)
            Dtcolmns = dsFlds.Tables("TBLOMTASK").Columns
            With Dtcolmns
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
    ''' <summary>
    ''' Writes the current control values into row 0 of each table, overwriting what was there. Each
    ''' table gets a new empty row first if it has none, so `Rows(0)` never fails on an empty table.
    ''' `dsFlds` must already exist, which means `FnInitDataset` has run.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim Dtrow As DataRow
            Dim DtrowInstLdgrHdr As DataRow
            Dim DtrowMain As DataRow
            Dim DtrowDefault As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                .Item("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
                ' The grid control supplies its XML, counts, deleted records and approval data as
                ' separate values, so the application layer receives the grid's whole state inside
                ' this one row.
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
                DtrowInstLdgrHdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(DtrowInstLdgrHdr)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = DTXTOprID.Text.ToString
                .Item("OprID") = TXTOprID.Text.ToString
                .Item("BusnDt") = LBLBusnDt.Text.ToString
                .Item("InsGrpID") = TTNInsGrpID.NumericValue
                ' If `CBOCyID` has no selected item, `SelectedItem` is Nothing and reading
                ' `.Value` throws. That exception reaches the caller through the rethrow.
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DAcctID") = DTXTAcctID.Text.ToString
                .Item("AcctID") = TXTAcctID.Text.ToString
                .Item("PrdID") = HDNPrdID.Value.ToString
                .Item("DepreAmt") = TXTDepreAmt.Text.ToString
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DtrowDefault = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DtrowDefault)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            ''-- START To support toolbar handling for Help & Audittrail for Child pages
            ''-- Main page doesnot have any OMTask record so its adding a record manually for Child Pages
            ''-- To avoid Child page code changes

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DtrowMain = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DtrowMain)
            End If
            ' After one `TBLOMTASK` row is guaranteed to exist, `ProcClearOMTaskDS` is handed the
            ' whole set.
            ProcClearOMTaskDS(dsFlds)

            ''---Till Here
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Mirrors `FnAssignToDataset` in the opposite direction, copying row 0 of each table back into
    ''' the controls. It adds an empty row where a table has none. In that case every cell is DBNull
    ''' and passes through `FnChkDBNull` with the expected type name.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The status-bar texts come from `FnRtnColValue` rather than from `dsFlds`, and they
            ' are filled before the tables are read.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim Dtrow As DataRow
            Dim DtrowInstLdgrHdr As DataRow
            Dim DtrowMain As DataRow
            Dim DtrowDefault As DataRow

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dtrow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(Dtrow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(.Item("CHKForIDH"), "String"))
                TTBIntAcctTxn.GetXML = FnChkDBNull(.Item("BOXML"), "String")
                ' The integer columns are read with the `"Int32"` type name, matching how
                ' `FnInitDataset` typed them.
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
                DtrowInstLdgrHdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(DtrowInstLdgrHdr)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                DTXTOprID.Text = FnChkDBNull(.Item("DOprID"), "String")
                TXTOprID.Text = FnChkDBNull(.Item("OprID"), "String")
                LBLBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                ' The `Double` stored in `InsGrpID` is written back through `Text`, while
                ' `FnAssignToDataset` reads the same field through `NumericValue`.
                TTNInsGrpID.Text = FnChkDBNull(.Item("InsGrpID"), "Double")
                ' Clearing the selection first means a previous choice cannot remain selected
                ' alongside, or instead of, the stored one.
                CBOCyID.ClearSelection()
                ' A stored currency code that matches none of the list's item values leaves no
                ' item selected.
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNPrdID.Value = FnChkDBNull(.Item("PrdID"), "String")
                TXTDepreAmt.Text = FnChkDBNull(.Item("DepreAmt"), "String")

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DtrowDefault = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DtrowDefault)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            ''-- START To support toolbar handling for Help & Audittrail for Child pages
            ''-- Main page doesnot have any OMTask record so its adding a record manually for Child Pages
            ''-- To avoid Child page code changes

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DtrowMain = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DtrowMain)
            End If

            ' `FnGetOMTaskGroup` receives the set only after `TBLOMTASK` is known to hold a row.
            ' This is the read-side counterpart of `ProcClearOMTaskDS` in `FnAssignToDataset`.
            FnGetOMTaskGroup(dsFlds)

            ''-- Till Here
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Clear form of all Controls "
    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resets the account, amount and hidden state fields. `CBOCyID`, `TXTBrID`, `HDNOprBrID` and
    ''' the key fields are left as they are. Key fields are reset separately by `FnClearKeyCtls`.
    ''' </summary>
    Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            TXTDepreAmt.Text = ""
            ' The grid is cleared unless the tool mode, after trimming, is `"N"`. For example, `"N
            ' "` keeps the grid contents and `"U"` clears them.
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
    ''' <summary>
    ''' Resets the key fields: the checkbox goes to False, and the operator and group texts become
    ''' empty.
    ''' </summary>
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
    ''' <summary>
    ''' Both branches do the same thing. Focus goes to `CBOCyID` only while it is enabled, whether
    ''' or not `IsChildPage` is set.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOCyID.Enabled Then SetFocus("CBOCyID")
            Else
                If CBOCyID.Enabled Then SetFocus("CBOCyID")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enable/Disable the form of Controls "
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets the enabled state of the editable detail controls and the grid. The grid's row editing
    ''' follows a separate rule that depends on the tool mode.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CBOCyID.Enabled = Enabled
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TTBIntAcctTxn.Enabled = Enabled

            ' In modes `"U"`, `"H"` and `"V"`, the grid stays enabled even when the other controls
            ' are disabled. For example, `Enabled=False` with `ToolTxt=" V"` still gives
            ' `EnableGrid=True`. Any other mode copies `Enabled` directly.
            If ToolTxt.Value.Trim() = "U" Or ToolTxt.Value.Trim() = "H" Or ToolTxt.Value.Trim() = "V" Then
                TTBIntAcctTxn.EnableGrid = True
            Else
                TTBIntAcctTxn.EnableGrid = Enabled
            End If

        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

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
    ''' <summary>
    ''' Locks or unlocks the key fields. The display-only `DTXTOprID` is not changed here.
    ''' </summary>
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
    ''' <summary>
    ''' Sets the lookup buttons for the key fields. `Disabled` is the inverse of `Enabled`, and the
    ''' CSS class is set to match.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled

            ' The `Class` attribute is removed before it is added back, so each button ends up
            ' with a single class value: `"find"` when enabled and `"finddisabled"` when not.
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
    ''' <summary>
    ''' Does the same for the branch and account lookup buttons, applying the same `Disabled`
    ''' inversion and the same remove-then-add handling of the `Class` attribute.
    ''' </summary>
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

    ''' <summary>
    ''' With `SetXml` True, it copies the named column of row 0 of the named table into `Hdnxml`.
    ''' The table must exist and hold a row, or the lookup throws.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            If SetXml Then
                'to save txn details into add detail
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)

            Else
                'to retrieve txn details into add detail                 
            End If
        Catch
            Throw
        End Try
    End Function
End Class
