' Moves the form's state between the page controls and `dsFlds`, a DataSet named DETAIL that holds
' four single-row tables, and uses that DataSet as the XML request and reply for `objOMan`.
' `FnInitDataset` builds the tables. `FnAssignToDataset` copies the control values into row 0 of
' each table. The fetch and delete methods serialise `ColnEntVar` and `dsFlds`, call `objOMan`,
' and parse the reply back into them. `FnRetriveFromDs` copies row 0 of each table back into the
' controls, and the clear and enable methods set control state for the current mode held in
' `ToolTxt`. Several Parent and Btn hooks have empty bodies and change nothing when called.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.Security
Imports WELNONO.CustInfo.OM
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Linq

Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Refreshes `dsFlds` from the controls, stamps evDateTime, and sends the XML built from
    ''' `ColnEntVar` and `dsFlds` through `FnFetchFrmDB`. It parses reply element 1 back into the
    ''' same objects and returns reply element 0. `FnExecuteTask` runs only after that parse, so it
    ''' sees the reply data.
    ''' </summary>
    Function FnGetUnauthorised() As String
        Try
            ' Must come first, or the request carries whatever `dsFlds` held from an earlier call
            ' rather than the current control values.
            FnAssignToDataset()
            ' The timestamp is formatted with `Global_asax.DateFormat` and written into the
            ' evDateTime value before serialisation, so it travels with the request.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Only indexes 0 and 1 of the reply array are read, so a reply with fewer than two
            ' elements raises IndexOutOfRangeException, which the Catch rethrows.
            Dim StrRetXML As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Parses element 1 back into `ColnEntVar` and `dsFlds`, with parse errors going to
            ' `StrRtnErrMsg`, so `FnRetriveFromDs` can later show the returned values.
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetUnauthorised = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            ' A bare Throw rethrows with the original stack trace; the handler adds no recovery.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The body matches `FnGetUnauthorised`, so which records come back depends on the state of
    ''' `ColnEntVar` and `dsFlds` when it is called.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetHistoryValues = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same steps as `FnGetUnauthorised`; the result depends on the caller's state in `ColnEntVar`
    ''' and `dsFlds`.
    ''' </summary>
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetDraftValues = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same steps as the fetch methods, except the request goes to `objOMan.FnDeleteFrmDB`; reply
    ''' element 0 is returned and element 1 is parsed back.
    ''' </summary>
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRetXML As String() = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnDeleteValues = StrRetXML(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds a new DETAIL DataSet with four tables and one row each. Each row is added before its
    ''' columns, so every field starts as DBNull, which `FnRetriveFromDs` handles through
    ''' `FnChkDBNull`.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim dr As DataRow


            ' Replaces any existing `dsFlds`, so values loaded before this call are discarded.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"


            ' TBLCONTROL holds the grid state from `TTBIntAcctTxn` plus several hidden-field
            ' values.
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("CHKForIDH", System.Type.GetType("System.String"))
                .Add("BOXML", System.Type.GetType("System.String"))
                ' HdrCnt and GetGridRowsCnt are the only Int32 columns in this table;
                ' `FnRetriveFromDs` reads them back with the matching "Int32" type name.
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

            ' The header table's column names mirror the controls that `FnAssignToDataset` reads;
            ' InsGrpID is its only Double column.
            dsFlds.Tables.Add("INT_tInstLdgrHdr")
            dr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dr)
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

            ' TBLCONTROLDEF carries page-level hidden values such as the record key, the URL and
            ' the disable-all flag.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            ' TBLOMTASK gets per-control flag columns; `FnAssignToDataset` passes it to
            ' `ProcClearOMTaskDS` and `FnRetriveFromDs` passes it to `FnGetOMTaskGroup`.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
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

    ''' <summary>
    ''' Copies control values into row 0 of each table, first adding a row wherever a table is
    ''' empty. `FnInitDataset` must have run: if `dsFlds` is Nothing or a table is missing, a
    ''' NullReferenceException is rethrown.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim dr As DataRow
            Dim drSubGrp1 As DataRow
            Dim drSubGrp2 As DataRow
            Dim drSubGrp3 As DataRow
            Dim drSubGrp4 As DataRow
            Dim drSubGrp5 As DataRow

            ' Guards against a table whose rows were removed after `FnInitDataset`; without it,
            ' `Rows(0)` would throw.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            drSubGrp1 = dsFlds.Tables("TBLCONTROL").Rows(0)

            drSubGrp1("OprBrID") = HDNOprBrID.Value.ToString
            ' `FnRtnBlnValue` turns the checkbox state into the string stored in the String
            ' column.
            drSubGrp1("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
            ' The grid's XML, counts and approval fields are saved so `FnRetriveFromDs` can
            ' restore the grid exactly.
            drSubGrp1("BOXML") = TTBIntAcctTxn.GetXML
            drSubGrp1("HdrCnt") = TTBIntAcctTxn.GetHdrCnt
            drSubGrp1("TotalXML") = TTBIntAcctTxn.GetTotalXML
            drSubGrp1("DeletedRec") = TTBIntAcctTxn.GetDeletedRec
            drSubGrp1("AppropReq") = TTBIntAcctTxn.ShowPending
            drSubGrp1("PendingApp") = TTBIntAcctTxn.GetPendingApp
            drSubGrp1("ActualApp") = TTBIntAcctTxn.GetActualApp
            drSubGrp1("BusnColumns") = TTBIntAcctTxn.BusnColumns
            drSubGrp1("BusnHdnColumns") = TTBIntAcctTxn.BusnHdnColumns
            drSubGrp1("GetGridRowsCnt") = TTBIntAcctTxn.GetGridRowsCnt
            drSubGrp1("Oprtn") = HDNOprtn.Value.ToString
            drSubGrp1("TxnSrc") = HDNTxnSrc.Value.ToString
            drSubGrp1("ScrID") = HDNScrID.Value.ToString
            drSubGrp1 = Nothing

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                drSubGrp2 = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drSubGrp2)
            End If
            drSubGrp3 = dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)

            drSubGrp3("DOprID") = DTXTOprID.Text.ToString
            ' The cast requires `TXTOprID` to be a TextBox or a subclass; anything else raises
            ' InvalidCastException.
            drSubGrp3("OprID") = CType(TXTOprID, TextBox).Text.ToString
            drSubGrp3("BusnDt") = LBLBusnDt.Text.ToString
            ' Saved from NumericValue into a Double column, whereas `FnRetriveFromDs` restores it
            ' as TextBox text.
            drSubGrp3("InsGrpID") = TTNInsGrpID.NumericValue
            ' If no currency item is selected, SelectedItem is Nothing and this line throws
            ' NullReferenceException.
            drSubGrp3("CyID") = CBOCyID.SelectedItem.Value.ToString
            drSubGrp3("DBrID") = DTXTBrID.Text.ToString
            drSubGrp3("BrID") = CType(TXTBrID, TextBox).Text.ToString
            drSubGrp3("DAcctID") = DTXTAcctID.Text.ToString
            drSubGrp3("AcctID") = CType(TXTAcctID, TextBox).Text.ToString
            drSubGrp3("PrdID") = HDNPrdID.Value.ToString
            drSubGrp3 = Nothing


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drSubGrp4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSubGrp4)
            End If
            drSubGrp5 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            drSubGrp5("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drSubGrp5("URL") = HDN_URL.Value.ToString
            drSubGrp5("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drSubGrp5("DisableAll") = HDNDisableAll.Value.ToString
            drSubGrp5 = Nothing


            ' TBLOMTASK gets no control values here; the table is only made to have a row and is
            ' then handed to `ProcClearOMTaskDS`.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Does the reverse of `FnAssignToDataset`. It first fills the status spans from
    ''' `FnRtnColValue`, then each control from row 0 of its table. `FnChkDBNull` takes a type name,
    ''' so DBNull fields from a fresh `FnInitDataset` row become a value of that type.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The status texts come from values returned with the last reply, not from the
            ' `dsFlds` tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim drSubGrp1 As DataRow
            Dim drSubGrp2 As DataRow
            Dim drSubGrp3 As DataRow
            Dim drSubGrp4 As DataRow
            Dim drSubGrp5 As DataRow

            Dim dr As DataRow

            'SubGrp1
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drSubGrp1 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drSubGrp1)
            End If
            dr = dsFlds.Tables("TBLCONTROL").Rows(0)
            HDNOprBrID.Value = FnChkDBNull(dr("OprBrID"), "String")
            ' `FnSetBlnValue` maps the stored string back onto the checkbox, mirroring
            ' `FnRtnBlnValue`.
            FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(dr("CHKForIDH"), "String"))
            TTBIntAcctTxn.GetXML = FnChkDBNull(dr("BOXML"), "String")
            TTBIntAcctTxn.GetHdrCnt = FnChkDBNull(dr("HdrCnt"), "Int32")
            TTBIntAcctTxn.GetTotalXML = FnChkDBNull(dr("TotalXML"), "String")
            TTBIntAcctTxn.GetDeletedRec = FnChkDBNull(dr("DeletedRec"), "String")
            TTBIntAcctTxn.ShowPending = FnChkDBNull(dr("AppropReq"), "String")
            TTBIntAcctTxn.GetPendingApp = FnChkDBNull(dr("PendingApp"), "String")
            TTBIntAcctTxn.GetActualApp = FnChkDBNull(dr("ActualApp"), "String")
            TTBIntAcctTxn.BusnColumns = FnChkDBNull(dr("BusnColumns"), "String")
            TTBIntAcctTxn.BusnHdnColumns = FnChkDBNull(dr("BusnHdnColumns"), "String")
            TTBIntAcctTxn.GetGridRowsCnt = FnChkDBNull(dr("GetGridRowsCnt"), "Int32")
            HDNOprtn.Value = FnChkDBNull(dr("Oprtn"), "String")
            HDNTxnSrc.Value = FnChkDBNull(dr("TxnSrc"), "String")
            HDNScrID.Value = FnChkDBNull(dr("ScrID"), "String")
            dr = Nothing

            'SubGrp2
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                drSubGrp2 = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drSubGrp2)
            End If
            drSubGrp3 = dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
            DTXTOprID.Text = FnChkDBNull(drSubGrp3("DOprID"), "String")
            CType(TXTOprID, TextBox).Text = FnChkDBNull(drSubGrp3("OprID"), "String")
            LBLBusnDt.Text = FnChkDBNull(drSubGrp3("BusnDt"), "String")
            ' Written as text through a TextBox cast, while `FnAssignToDataset` reads
            ' NumericValue, so the Double must round-trip through its string form.
            CType(TTNInsGrpID, TextBox).Text = FnChkDBNull(drSubGrp3("InsGrpID"), "Double")
            ' Clearing first leaves only the stored currency selected; otherwise the previously
            ' selected item would stay selected as well.
            CBOCyID.ClearSelection()
            ' A stored currency with no matching item in CBOCyID leaves no item selected.
            If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(drSubGrp3("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(drSubGrp3("CyID"), "String")).Selected = True
            DTXTBrID.Text = FnChkDBNull(drSubGrp3("DBrID"), "String")
            CType(TXTBrID, TextBox).Text = FnChkDBNull(drSubGrp3("BrID"), "String")
            DTXTAcctID.Text = FnChkDBNull(drSubGrp3("DAcctID"), "String")
            CType(TXTAcctID, TextBox).Text = FnChkDBNull(drSubGrp3("AcctID"), "String")
            HDNPrdID.Value = FnChkDBNull(drSubGrp3("PrdID"), "String")
            drSubGrp3 = Nothing


            'SubGrp3
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drSubGrp4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSubGrp4)
            End If
            drSubGrp5 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(drSubGrp5("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(drSubGrp5("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(drSubGrp5("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(drSubGrp5("DisableAll"), "String")
            drSubGrp5 = Nothing


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ' Runs after TBLOMTASK is made to have a row, so `FnGetOMTaskGroup` always receives a
            ' table with row 0 present.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The Try block is empty, so calling this has no effect.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears the non-key fields: account IDs, grid and hidden values. `CBOCyID`, branch fields,
    ''' `LBLBusnDt`, `HDNPrdID` and `HDNOprBrID` keep their values, and key fields are left to
    ''' `FnClearKeyCtls`.
    ''' </summary>
    Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""
            CType(TXTAcctID, TextBox).Text = ""


            ' The grid is kept when `ToolTxt` is "N" and cleared in every other mode, including an
            ' empty value.
            If ToolTxt.Value.Trim <> "N" Then
                TTBIntAcctTxn.Clear()
            End If

            HDNOprtn.Value = ""
            HDNTxnSrc.Value = ""
            HDNScrID.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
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
    ''' Resets the key fields: the checkbox goes to False and the operator and group texts to empty.
    ''' `LBLBusnDt` is not cleared.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = ""
            CType(TXTOprID, TextBox).Text = ""
            CType(TTNInsGrpID, TextBox).Text = ""

        Catch
            Throw
        End Try
    End Function
    Function FnFocusToFirstCtl()
        Try
            ' Both branches are the same: focus goes to `CBOCyID` only when it is enabled, whether
            ' or not this is a child page.
            If IsChildPage Then
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            Else
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            End If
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
    ''' <summary>
    ''' Enables or disables the editable non-key controls and the grid. The grid's row editing
    ''' depends on the mode as well as on Enabled.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            'Leave this statment as it is for enable/Disable all function
            CBOCyID.Enabled = Enabled


            CType(TXTBrID, TextBox).Enabled = Enabled
            CType(TXTAcctID, TextBox).Enabled = Enabled

            'Enable or Disable all Dynamically associated controls
            TTBIntAcctTxn.Enabled = Enabled
            ' In modes U, H and V the grid stays enabled even when Enabled is False; for example,
            ' `ToolTxt` "H" with False disables `CBOCyID` but leaves EnableGrid True. Or evaluates
            ' all three comparisons.
            If (((ToolTxt.Value.Trim = "U") Or (ToolTxt.Value.Trim = "H")) Or (ToolTxt.Value.Trim = "V")) Then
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
    ''' Key controls are toggled as a set; `LBLBusnDt` is included even though it is display-only.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CHKCHKForIDH.Enabled = Enabled
            CType(TXTOprID, TextBox).Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            CType(TTNInsGrpID, TextBox).Enabled = Enabled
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
    ''' Toggles the lookup buttons for the group and operator keys. The Disabled flag is paired with
    ''' a CSS class, "find" or "finddisabled", so the look matches the state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled
            ' Removing Class before adding it leaves the elements with only the class chosen
            ' below, whatever they had before.
            TTFTTNInsGrpID.Attributes.Remove("Class")
            TTFTXTOprID.Attributes.Remove("Class")
            If Enabled = True Then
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
    ''' Same pattern as `FnEnableSubKeyCtls`, applied to the branch and account lookup buttons.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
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

    ''' <summary>
    ''' Only when SetXml is True: copies the named column of row 0 of the named table into `Hdnxml`;
    ''' False does nothing. A missing table gives NullReferenceException, a missing column
    ''' ArgumentException, no rows IndexOutOfRangeException, and a DBNull value InvalidCastException
    ''' on conversion to String.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            Else
            End If
        Catch
            Throw
        End Try
    End Function
End Class
