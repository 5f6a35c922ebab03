' Moves an entry page's control values to and from a four-table DataSet, dsFlds, and exchanges
' that DataSet as XML through objXmlMsg and objOMan. FnInitDataset builds the tables TBLCONTROL,
' INT_tInstLdgrHdr, TBLCONTROLDEF and TBLOMTASK with one row each, and must run before anything
' else touches dsFlds. FnAssignToDataset copies controls into row 0 of each table, and
' FnRetriveFromDs copies row 0 back, so the two must stay in step column by column.
' FnGetUnauthorised, FnGetHistoryValues, FnGetDraftValues and FnDeleteValues each fill the
' DataSet, stamp evDateTime, send it, read the reply back and then call FnExecuteTask. The clear,
' focus and enable functions act on the controls directly.
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Data.SqlClient
Imports TTConvert
Imports Microsoft.VisualBasic
Imports System.DBNull
Imports System.Math
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplication
Imports System.Web.HttpApplicationState
Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Function To Check Page Level Authorisation "

    ''' <summary>
    ''' Serialises ColnEntVar and dsFlds to XML with objXmlMsg and passes it with blnAllowOverride
    ''' to objOMan.FnFetchFrmDB. The returned array is read by position: element 1 goes back through
    ''' FuncGetXMLString with ColnEntVar and dsFlds, and element 0 becomes the return value. An
    ''' array shorter than two elements raises IndexOutOfRangeException, which the Catch rethrows.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            ' Runs first so that the XML sent below carries the current control values, not those
            ' left from the previous round trip.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArray As String()
            ' StrErrMsg, StrRtnErrMsg and StrDetXmlSchema are not local variables, so the same
            ' fields are shared by every call in this file.
            StrArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrArray(0)
            ' Runs only after the reply has been parsed and the return value assigned; if it
            ' throws, the caller still gets the exception rather than the result.
            FnExecuteTask(False)
        Catch
            ' The bare Throw rethrows the original exception with its stack trace intact; every
            ' method in this file uses the same Catch, so none of them handles errors itself.
            Throw
        End Try
    End Function

#End Region

#Region "Function To Check Page Level History Values "

    ''' <summary>
    ''' Runs exactly the same sequence as FnGetUnauthorised, calling FnFetchFrmDB with the same
    ''' arguments, so a change to one should be checked against the other.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArray As String()
            StrArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Check Page Level Draft Values "

    ''' <summary>
    ''' Same sequence and same FnFetchFrmDB call as FnGetUnauthorised and FnGetHistoryValues.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArray As String()
            StrArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Delete Values"

    ''' <summary>
    ''' Same sequence as the fetch functions, but the serialised DataSet goes to
    ''' objOMan.FnDeleteFrmDB; the reply is still parsed back into dsFlds and element 0 returned.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArray As String()
            StrArray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To initialise the DataSet"

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet, discarding the previous one, and gives each of the four
    ''' tables exactly one row. It returns no value and is called for its effect. Every other method
    ''' indexes these tables by name, so they throw a null reference if this has not run.
    ''' </summary>
    Public Function FnInitDataset()
        Try

            Dim RowIns As DataRow
            Dim ColumnArray As DataColumnCollection
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("TBLCONTROL")
            ' The row is added before the columns; columns added later still appear in that row,
            ' holding DBNull until FnAssignToDataset fills them.
            RowIns = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(RowIns)
            ColumnArray = dsFlds.Tables("TBLCONTROL").Columns
            With ColumnArray
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("CHKForIDH", Type.GetType("System.String"))
                .Add("BOXML", Type.GetType("System.String"))
                ' HdrCnt and GetGridRowsCnt are Int32 and InsGrpID below is Double, so values
                ' written into them must convert to those types or the assignment throws.
                .Add("HdrCnt", Type.GetType("System.Int32"))
                .Add("TotalXML", Type.GetType("System.String"))
                .Add("DeletedRec", Type.GetType("System.String"))
                .Add("AppropReq", Type.GetType("System.String"))
                .Add("PendingApp", Type.GetType("System.String"))
                .Add("ActualApp", Type.GetType("System.String"))
                .Add("BusnColumns", Type.GetType("System.String"))
                .Add("BusnHdnColumns", Type.GetType("System.String"))
                .Add("GetGridRowsCnt", Type.GetType("System.Int32"))
                .Add("Oprtn", Type.GetType("System.String"))
                .Add("TxnSrc", Type.GetType("System.String"))
                .Add("ScrID", Type.GetType("System.String"))
            End With

            ' These column names are the keys that both FnAssignToDataset and FnRetriveFromDs use,
            ' so renaming one means changing all three places.
            dsFlds.Tables.Add("INT_tInstLdgrHdr")
            RowIns = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(RowIns)
            ColumnArray = dsFlds.Tables("INT_tInstLdgrHdr").Columns
            With ColumnArray
                .Add("DOprID", Type.GetType("System.String"))
                .Add("OprID", Type.GetType("System.String"))
                .Add("BusnDt", Type.GetType("System.String"))
                .Add("InsGrpID", Type.GetType("System.Double"))
                .Add("CyID", Type.GetType("System.String"))
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DepreAmt", Type.GetType("System.String"))
                .Add("DBRSPrdId", Type.GetType("System.String"))
                .Add("BRSPrdId", Type.GetType("System.String"))
                .Add("DBRSAcctID", Type.GetType("System.String"))
                .Add("BRSAcctID", Type.GetType("System.String"))
                .Add("InstrDt", Type.GetType("System.String"))
                .Add("CheqNo", Type.GetType("System.String"))
                .Add("DistTo", Type.GetType("System.String"))

            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            RowIns = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowIns)
            ColumnArray = dsFlds.Tables("TBLCONTROLDEF").Columns
            With ColumnArray
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' TBLOMTASK is never filled field by field from controls; it is handed whole to
            ' ProcClearOMTaskDS and FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            RowIns = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(RowIns)
            ColumnArray = dsFlds.Tables("TBLOMTASK").Columns
            With ColumnArray
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function To Add Records To Dataset"

    ''' <summary>
    ''' Copies the current control values into row 0 of each table, creating that row first if a
    ''' table is empty. Row 0 is the only row written, so any further rows are left unchanged.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim RowIns As DataRow
            Dim RowTBLControlDef As DataRow
            Dim RowINT_tGrpHdr As DataRow
            Dim RowTBLOMTASK As DataRow

            ' Rows.Count <= 0 is true only for an empty table, so an existing row 0 is reused and
            ' overwritten rather than duplicated.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                RowIns = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowIns)
            End If
            RowIns = dsFlds.Tables("TBLCONTROL").Rows(0)            'INSERTING VALUES FROM THE CONTROLS TO DATASET
            RowIns("OprBrID") = HDNOprBrID.Value.ToString
            ' Stored through FnRtnBlnValue and read back through FnSetBlnValue in FnRetriveFromDs,
            ' so both must use the same representation.
            RowIns("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
            ' TTBIntAcctTxn supplies its XML, counts and column lists to TBLCONTROL;
            ' FnRetriveFromDs writes them back to it.
            RowIns("BOXML") = TTBIntAcctTxn.GetXML
            RowIns("HdrCnt") = TTBIntAcctTxn.GetHdrCnt
            RowIns("TotalXML") = TTBIntAcctTxn.GetTotalXML
            RowIns("DeletedRec") = TTBIntAcctTxn.GetDeletedRec
            RowIns("AppropReq") = TTBIntAcctTxn.ShowPending
            RowIns("PendingApp") = TTBIntAcctTxn.GetPendingApp
            RowIns("ActualApp") = TTBIntAcctTxn.GetActualApp
            RowIns("BusnColumns") = TTBIntAcctTxn.BusnColumns
            RowIns("BusnHdnColumns") = TTBIntAcctTxn.BusnHdnColumns
            RowIns("GetGridRowsCnt") = TTBIntAcctTxn.GetGridRowsCnt
            RowIns("Oprtn") = HDNOprtn.Value.ToString
            RowIns("TxnSrc") = HDNTxnSrc.Value.ToString
            RowIns("ScrID") = HDNScrID.Value.ToString

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                RowINT_tGrpHdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(RowINT_tGrpHdr)
            End If
            RowINT_tGrpHdr = dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)            'INSERTING VALUES FROM THE CONTROLS TO DATASET
            RowINT_tGrpHdr("DOprID") = DTXTOprID.Text.ToString
            RowINT_tGrpHdr("OprID") = TXTOprID.Text.ToString
            RowINT_tGrpHdr("BusnDt") = LBLBusnDt.Text.ToString
            ' NumericValue goes into the Double column, but on the way back the value is written
            ' to the control's Text instead.
            RowINT_tGrpHdr("InsGrpID") = TTNInsGrpID.NumericValue
            ' SelectedItem is read directly, so if CBOCyID has no items it returns Nothing and
            ' this line throws.
            RowINT_tGrpHdr("CyID") = CBOCyID.SelectedItem.Value.ToString
            RowINT_tGrpHdr("DBrID") = DTXTBrID.Text.ToString
            RowINT_tGrpHdr("BrID") = TXTBrID.Text.ToString
            RowINT_tGrpHdr("DAcctID") = DTXTAcctID.Text.ToString
            RowINT_tGrpHdr("AcctID") = TXTAcctID.Text.ToString
            RowINT_tGrpHdr("PrdID") = HDNPrdID.Value.ToString
            RowINT_tGrpHdr("DepreAmt") = TXTDepreAmt.Text.ToString
            RowINT_tGrpHdr("DBRSPrdId") = DTXTBRSPrdId.Text.ToString
            RowINT_tGrpHdr("BRSPrdId") = TXTBRSPrdId.Text.ToString
            RowINT_tGrpHdr("BRSAcctID") = TXTBRSAcctID.Text.ToString
            RowINT_tGrpHdr("InstrDt") = TTDInstrDt.Text.ToString
            RowINT_tGrpHdr("CheqNo") = TXTCheqNo.Text.ToString
            RowINT_tGrpHdr("DistTo") = TXTDistTo.Text.ToString

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowTBLControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTBLControlDef)
            End If
            RowTBLControlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            RowTBLControlDef("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            RowTBLControlDef("URL") = HDN_URL.Value.ToString
            RowTBLControlDef("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            RowTBLControlDef("DisableAll") = HDNDisableAll.Value.ToString

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                RowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTBLOMTASK)
            End If

            ' TBLOMTASK is only guaranteed a row here; its contents are then passed to
            ' ProcClearOMTaskDS rather than set from controls.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Retrieve Records From Dataset"

    ''' <summary>
    ''' Reverses FnAssignToDataset. Status captions come from FnRtnColValue, then row 0 of each
    ''' table is pushed into the matching controls through FnChkDBNull so DBNull columns do not
    ''' reach them directly. Missing rows are created first, so a reply with an empty table yields
    ''' whatever FnChkDBNull makes of DBNull rather than an index error.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")                     'RETREIVING VALUES FROM THE DATASET TO CONTROLS
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim RowIns As DataRow
            Dim RowINT_tGrpHdr As DataRow
            Dim RowTBLControlDef As DataRow

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                RowIns = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowIns)
            End If

            RowIns = dsFlds.Tables("TBLCONTROL").Rows(0)
            HDNOprBrID.Value = FnChkDBNull(RowIns("OprBrID"), "String")
            FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(RowIns("CHKForIDH"), "String"))
            TTBIntAcctTxn.GetXML = FnChkDBNull(RowIns("BOXML"), "String")
            ' The second argument names the target type, matching the Int32 columns declared in
            ' FnInitDataset.
            TTBIntAcctTxn.GetHdrCnt = FnChkDBNull(RowIns("HdrCnt"), "Int32")
            TTBIntAcctTxn.GetTotalXML = FnChkDBNull(RowIns("TotalXML"), "String")
            TTBIntAcctTxn.GetDeletedRec = FnChkDBNull(RowIns("DeletedRec"), "String")
            TTBIntAcctTxn.ShowPending = FnChkDBNull(RowIns("AppropReq"), "String")
            ' PendingApp is not restored from the row: the control is reset to an empty string on
            ' every retrieval, although FnAssignToDataset does store it.
            TTBIntAcctTxn.GetPendingApp = ""
            TTBIntAcctTxn.GetActualApp = FnChkDBNull(RowIns("ActualApp"), "String")
            TTBIntAcctTxn.BusnColumns = FnChkDBNull(RowIns("BusnColumns"), "String")
            TTBIntAcctTxn.BusnHdnColumns = FnChkDBNull(RowIns("BusnHdnColumns"), "String")
            TTBIntAcctTxn.GetGridRowsCnt = FnChkDBNull(RowIns("GetGridRowsCnt"), "Int32")
            HDNOprtn.Value = FnChkDBNull(RowIns("Oprtn"), "String")
            HDNTxnSrc.Value = FnChkDBNull(RowIns("TxnSrc"), "String")
            HDNScrID.Value = FnChkDBNull(RowIns("ScrID"), "String")

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                RowINT_tGrpHdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(RowINT_tGrpHdr)
            End If

            RowINT_tGrpHdr = dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
            DTXTOprID.Text = FnChkDBNull(RowINT_tGrpHdr("DOprID"), "String")
            TXTOprID.Text = FnChkDBNull(RowINT_tGrpHdr("OprID"), "String")
            LBLBusnDt.Text = FnChkDBNull(RowINT_tGrpHdr("BusnDt"), "String")
            ' InsGrpID is converted as a Double by FnChkDBNull and placed in Text, whereas
            ' FnAssignToDataset read NumericValue.
            TTNInsGrpID.Text = FnChkDBNull(RowINT_tGrpHdr("InsGrpID"), "Double")
            ' ClearSelection must come first, because a DropDownList refuses to render with more
            ' than one item selected. A stored CyID that is not in the list leaves no item
            ' selected.
            CBOCyID.ClearSelection()
            ' The second FindByValue runs only when the first found an item, so Selected is never
            ' set on Nothing.
            If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(RowINT_tGrpHdr("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(RowINT_tGrpHdr("CyID"), "String")).Selected = True
            DTXTBrID.Text = FnChkDBNull(RowINT_tGrpHdr("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(RowINT_tGrpHdr("BrID"), "String")
            DTXTAcctID.Text = FnChkDBNull(RowINT_tGrpHdr("DAcctID"), "String")
            TXTAcctID.Text = FnChkDBNull(RowINT_tGrpHdr("AcctID"), "String")
            HDNPrdID.Value = FnChkDBNull(RowINT_tGrpHdr("PrdID"), "String")
            TXTDepreAmt.Text = FnChkDBNull(RowINT_tGrpHdr("DepreAmt"), "String")
            DTXTBRSPrdId.Text = FnChkDBNull(RowINT_tGrpHdr("DBRSPrdId"), "String")
            TXTBRSPrdId.Text = FnChkDBNull(RowINT_tGrpHdr("BRSPrdId"), "String")
            TXTBRSAcctID.Text = FnChkDBNull(RowINT_tGrpHdr("BRSAcctID"), "String")
            TTDInstrDt.Text = FnChkDBNull(RowINT_tGrpHdr("InstrDt"), "String")
            TXTCheqNo.Text = FnChkDBNull(RowINT_tGrpHdr("CheqNo"), "String")
            TXTDistTo.Text = FnChkDBNull(RowINT_tGrpHdr("DistTo"), "String")

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowTBLControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTBLControlDef)
            End If

            RowTBLControlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(RowTBLControlDef("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(RowTBLControlDef("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(RowTBLControlDef("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(RowTBLControlDef("DisableAll"), "String")

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowTBLOMTASK As DataRow
                RowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTBLOMTASK)
            End If
            ' Runs last, once TBLOMTASK is guaranteed a row and all other controls have been set.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function To Clear Parent Form Controls"

    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Clear Controls"

    ''' <summary>
    ''' Blanks the non-key fields and hidden values; key fields are cleared by FnClearKeyCtls, and
    ''' CBOCyID, TXTBrID, DTXTBrID, HDNOprBrID, HDNPrdID and LBLBusnDt keep their values.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""                        'CLEARING VALUES IN THE CONTROLS
            TXTAcctID.Text = ""
            TXTDepreAmt.Text = ""
            ' When ToolTxt trims to N the grid keeps its contents; for any other value
            ' TTBIntAcctTxn.Clear runs.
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
            DTXTBRSPrdId.Text = ""
            TXTBRSPrdId.Text = ""
            TXTBRSAcctID.Text = ""
            TXTDistTo.Text = ""
            TTDInstrDt.Text = ""
            TXTCheqNo.Text = ""

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function To Clear Parent Form KeyControls :"

    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function To Clear KeyControls :"
    ''' <summary>
    ''' Resets the key fields: the checkbox through FnSetBlnValue with False, the operator ID pair
    ''' and the numeric group ID.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = ""
            TXTOprID.Text = ""
            TTNInsGrpID.Text = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Set the Focus"

    ''' <summary>
    ''' Both branches end the same way: focus moves to CBOCyID only if it is enabled, and otherwise
    ''' no focus call is made. For a child page the function returns right after the first check.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
                Exit Function
            End If                              'SETING FOCUS TO THE MENTIONED CONTROL
            If CBOCyID.Enabled = True Then
                SetFocus("CBOCyID")
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Enable Parent Form Controls"

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function To Enable Controls :"

    ''' <summary>
    ''' Toggles the editable entry controls together; the DTXT boxes, TXTDepreAmt and the key
    ''' controls are not touched here.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CBOCyID.Enabled = Enabled               'ENABLING AND DISABLING THE CONTROLS
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TTBIntAcctTxn.Enabled = Enabled
            TXTBRSPrdId.Enabled = Enabled
            TXTBRSAcctID.Enabled = Enabled
            TTDInstrDt.Enabled = Enabled
            TXTCheqNo.Enabled = Enabled
            TXTDistTo.Enabled = Enabled
            ' In modes U, H and V the grid stays enabled even when Enabled is False. For example,
            ' ToolTxt " V " trims to "V" and sets EnableGrid True while the text boxes above are
            ' disabled. In any other mode the grid follows Enabled.
            If ToolTxt.Value.Trim = "U" Or ToolTxt.Value.Trim = "H" Or ToolTxt.Value.Trim = "V" Then
                TTBIntAcctTxn.EnableGrid = True
            Else
                TTBIntAcctTxn.EnableGrid = Enabled
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Enable Parent Form Button Controls"

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Enable Button Controls"

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Enable Parent Form key Controls"

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Enable Key Controls"

    ''' <summary>
    ''' Counterpart of FnEnableCtls for the key controls; CBOCyID is toggled there, not here.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CHKCHKForIDH.Enabled = Enabled              'ENABLING AND DISABLING THE CONTROLS
            TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            TTNInsGrpID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Enable Parent Form SubKey Controls"

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

End Class
