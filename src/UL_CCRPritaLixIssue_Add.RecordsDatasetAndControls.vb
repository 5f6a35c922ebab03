' Moves the values of this page's controls to and from dsFlds, an in-memory DataSet named DETAIL
' that holds four tables of one row each, and sends that DataSet as XML through objOMan for fetch
' and delete requests. FnInitDataset must run first, because every other method looks up tables by
' name and fails on a missing one. A request runs FnAssignToDataset to copy the controls into row
' 0, serializes dsFlds with objXmlMsg, calls objOMan, hands the reply back to objXmlMsg, and then
' calls FnExecuteTask. FnRetriveFromDs copies row 0 back onto the controls, and the clear and
' focus functions reset groups of fields and set the first input focus.
Imports System.Data
Imports System.Data.SqlClient
Imports TTDataAccess.DataAccess
Imports TTDataAccess.OM.OMDataAccess
Imports Resources.LabelResource
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports TEXT
Imports System.Drawing
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.Script.Serialization

Partial Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region " Methods "
    ''' <summary>
    ''' Sends the current form as XML to objOMan.FnFetchFrmDB and returns the first element of the
    ''' reply. The reply is read by position: element 0 is returned to the caller, and element 1
    ''' goes to objXmlMsg.FuncGetXMLString together with dsFlds and StrDetXmlSchema. A reply with
    ''' fewer than two elements therefore throws IndexOutOfRangeException.
    ''' </summary>
    Function FnRetValues() As String
        Try

            ' Must come before serialization so that dsFlds holds what the user has entered now,
            ' not what was left from the last round trip.
            FnAssignToDataset()
            ' Supplies a timestamp formatted with Global_asax.DateFormat for the evDateTime
            ' column, so each request carries a fresh stamp.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' blnAllowOverride is forwarded unchanged, and StrErrMsg is given to the serializer
            ' along with the data.
            Dim AryRetValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((AryRetValue(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = AryRetValue(0)
            ' Runs only after the reply has been processed. If the fetch throws, both this call
            ' and the return value are skipped.
            FnExecuteTask(False)


        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact, so the Try
            ' block adds no handling of its own.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same steps and the same objOMan.FnFetchFrmDB call as FnRetValues. Its request can
    ''' differ from FnRetValues only through the values the controls hold when it is called.
    ''' </summary>
    Function FnGetUnauthorised() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim AryRetValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((AryRetValue(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = AryRetValue(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical in body to FnRetValues, including the FnFetchFrmDB call and the positional reading
    ''' of the reply.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim AryRetValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((AryRetValue(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = AryRetValue(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical in body to FnRetValues. What it sends depends entirely on the current control and
    ''' hidden-field values.
    ''' </summary>
    Function FnGetDraftValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim AryRetValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((AryRetValue(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = AryRetValue(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the FnRetValues sequence but sends the serialized form to objOMan.FnDeleteFrmDB. The
    ''' reply is handled the same way: element 0 is returned and element 1 is passed to
    ''' FuncGetXMLString.
    ''' </summary>
    Function FnDeleteValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim AryRetValue() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((AryRetValue(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = AryRetValue(0)
            ' FnExecuteTask still runs after a delete, with the same False argument that the fetch
            ' functions pass.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh dsFlds, dropping any earlier DataSet and its values, and returns the XML
    ''' schema. The other methods depend on the table and column names created here.
    ''' </summary>
    Function FnInitDataset() As String
        Try

            dsFlds = New DataSet

            'Dataset Table name Should be same as main table name for Insert, Update

            dsFlds.DataSetName = "DETAIL"


            'TBLOMControl
            dsFlds.Tables.Add("TBLCONTROL")
            Dim dr As DataRow = Nothing
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            ' The blank row is added before the columns exist. Columns added afterwards give that
            ' row DBNull in every field, so a read straight after this sees DBNull until
            ' FnAssignToDataset fills the row.
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            Dim dcColl As DataColumnCollection = dsFlds.Tables("TBLCONTROL").Columns
            With dcColl
                .Add("CHKForIDH", System.Type.GetType("System.String"))
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("BOXML", System.Type.GetType("System.String"))
                ' HdrCnt and GetGridRowsCnt are the only Int32 columns in this table, and
                ' FnRetriveFromDs reads them back with the Int32 type name.
                .Add("HdrCnt", System.Type.GetType("System.Int32"))
                .Add("TotalXML", System.Type.GetType("System.String"))
                .Add("DeletedRec", System.Type.GetType("System.String"))
                .Add("AppropReq", System.Type.GetType("System.String"))
                .Add("PendingApp", System.Type.GetType("System.String"))
                .Add("ActualApp", System.Type.GetType("System.String"))
                .Add("BusnColumns", System.Type.GetType("System.String"))
                .Add("BusnHdnColumns", System.Type.GetType("System.String"))
                .Add("GetGridRowsCnt", System.Type.GetType("System.Int32"))
                .Add("BOGrdXML", System.Type.GetType("System.String"))
                .Add("BOTotXML", System.Type.GetType("System.String"))
                .Add("BOGrdCols", System.Type.GetType("System.String"))
                .Add("BODynCtrlXML", System.Type.GetType("System.String"))
                .Add("BODynXML", System.Type.GetType("System.String"))
                .Add("Oprtn", System.Type.GetType("System.String"))
                .Add("TxnSrc", System.Type.GetType("System.String"))
                .Add("ScrID", System.Type.GetType("System.String"))
            End With
            dcColl = Nothing

            ' Column names here must match the keys written in FnAssignToDataset and read in
            ' FnRetriveFromDs. Because rows are indexed by string, a renamed column fails at run
            ' time rather than compile time.
            dsFlds.Tables.Add("INT_tInstLdgrHdr")
            dr = Nothing
            dr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dr)
            dcColl = dsFlds.Tables("INT_tInstLdgrHdr").Columns
            With dcColl
                .Add("DOprID", System.Type.GetType("System.String"))
                .Add("OprID", System.Type.GetType("System.String"))
                .Add("BusnDt", System.Type.GetType("System.String"))
                ' InsGrpID is the only Double column. It is filled from TTNInsGrpID.NumericValue
                ' and read back as text into the same control.
                .Add("InsGrpID", System.Type.GetType("System.Double"))
                .Add("CyID", System.Type.GetType("System.String"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
                .Add("DBRSPrdId", System.Type.GetType("System.String"))
                .Add("BRSPrdId", System.Type.GetType("System.String"))
                .Add("DistTo", System.Type.GetType("System.String"))
                .Add("DBRSAcctID", System.Type.GetType("System.String"))
                .Add("BRSAcctID", System.Type.GetType("System.String"))
                .Add("DepreAmt", System.Type.GetType("System.String"))
                .Add("DCheqNo", System.Type.GetType("System.String"))
                .Add("CheqNo", System.Type.GetType("System.String"))
                .Add("InstrDt", System.Type.GetType("System.String"))
                .Add("NoOfDD", System.Type.GetType("System.String"))
                .Add("HdnNoOfDD", System.Type.GetType("System.String"))
            End With
            dcColl = Nothing

            'TBLOMControlDef
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = Nothing
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcColl
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            dcColl = Nothing

            'TblOmTask to hold the enable and visible 
            dsFlds.Tables.Add("TBLOMTASK")
            ' TBLOMTASK gets its row and columns here, but neither FnAssignToDataset nor
            ' FnRetriveFromDs writes its fields. They only pass dsFlds on to ProcClearOMTaskDS and
            ' FnGetOMTaskGroup.
            dr = Nothing
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLOMTASK").Columns
            With dcColl
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
            dcColl = Nothing

            ' GetXmlSchema returns an XSD string describing the four tables and their column
            ' types; the row values are not part of it.
            FnInitDataset = dsFlds.GetXmlSchema

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the control values into row 0 of each table, first creating the row if the table has
    ''' none, so the method also works after rows have been removed. Only row 0 is written, and any
    ''' extra rows stay as they were.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim dr As DataRow = Nothing
            dr = Nothing
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                ' The TTBIntAcctTxn values are stored as the control exposes them. FnRetriveFromDs
                ' writes them back to the same properties, except for PendingApp.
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
                ' The five BO grid and dynamic-control fields are blanked on every call, so no
                ' value in them survives a request built by this method.
                .Item("BOGrdXML") = ""
                .Item("BOTotXML") = ""
                .Item("BOGrdCols") = ""
                .Item("BODynCtrlXML") = ""
                .Item("BODynXML") = ""
                .Item("Oprtn") = HDNOprtn.Value.ToString
                .Item("TxnSrc") = HDNTxnSrc.Value.ToString
                .Item("ScrID") = HDNScrID.Value.ToString
            End With

            dr = Nothing
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                dr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dr)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = DTXTOprID.Text.ToString
                ' The TXT controls are cast to TextBox before Text is read, while the DTXT
                ' controls are read directly.
                .Item("OprID") = DirectCast(TXTOprID, TextBox).Text.ToString
                .Item("BusnDt") = LBLBusnDt.Text.ToString
                ' NumericValue goes into a Double column. ADO.NET converts the value on assignment
                ' and throws if it cannot.
                .Item("InsGrpID") = TTNInsGrpID.NumericValue
                ' Requires an item to be selected in CBOCyID. With none selected, SelectedItem is
                ' Nothing and this line throws NullReferenceException.
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = DirectCast(TXTBrID, TextBox).Text.ToString
                .Item("DAcctID") = DTXTAcctID.Text.ToString
                .Item("AcctID") = DirectCast(TXTAcctID, TextBox).Text.ToString
                .Item("PrdID") = HDNPrdID.Value.ToString
                .Item("DBRSPrdId") = DTXTBRSPrdId.Text.ToString
                .Item("BRSPrdId") = DirectCast(TXTBRSPrdId, TextBox).Text.ToString
                .Item("DistTo") = DirectCast(TXTDistTo, TextBox).Text.ToString
                .Item("DBRSAcctID") = DTXTBRSAcctID.Text.ToString
                .Item("BRSAcctID") = DirectCast(TXTBRSAcctID, TextBox).Text.ToString
                .Item("DepreAmt") = DirectCast(TXTDepreAmt, TextBox).Text.ToString
                .Item("DCheqNo") = DTXTCheqNo.Text.ToString
                .Item("CheqNo") = DirectCast(TXTCheqNo, TextBox).Text.ToString
                .Item("InstrDt") = TTDInstrDt.Text.ToString
                .Item("NoOfDD") = DirectCast(TXTNumDD, TextBox).Text.ToString
                .Item("HdnNoOfDD") = HdnNoOfDD.Value.ToString
            End With

            dr = Nothing
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            'Added for CE task for OMtask


            dr = Nothing
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ' Called only after TBLOMTASK is sure to have at least one row, so ProcClearOMTaskDS
            ' receives a table that is not empty.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse of FnAssignToDataset. It shows the evRec status values in the status-bar
    ''' spans, then copies row 0 of each table onto the controls, adding an empty row wherever a
    ''' table has none so the reads below do not fail.
    ''' </summary>
    Function FnRetriveFromDs()
        Try

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")


            Dim dr As DataRow = Nothing
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Each read goes through FnChkDBNull with the type name the column was declared
                ' with, which covers the DBNull fields left by FnInitDataset.
                FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(.Item("CHKForIDH"), "String"))
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                TTBIntAcctTxn.GetXML = FnChkDBNull(.Item("BOXML"), "String")
                TTBIntAcctTxn.GetHdrCnt = FnChkDBNull(.Item("HdrCnt"), "Int32")
                TTBIntAcctTxn.GetTotalXML = FnChkDBNull(.Item("TotalXML"), "String")
                TTBIntAcctTxn.GetDeletedRec = FnChkDBNull(.Item("DeletedRec"), "String")
                TTBIntAcctTxn.ShowPending = FnChkDBNull(.Item("AppropReq"), "String")
                ' PendingApp is not restored: it is set to an empty string here, even though
                ' FnAssignToDataset stores it.
                TTBIntAcctTxn.GetPendingApp = ""
                TTBIntAcctTxn.GetActualApp = FnChkDBNull(.Item("ActualApp"), "String")
                TTBIntAcctTxn.BusnColumns = FnChkDBNull(.Item("BusnColumns"), "String")
                TTBIntAcctTxn.BusnHdnColumns = FnChkDBNull(.Item("BusnHdnColumns"), "String")
                TTBIntAcctTxn.GetGridRowsCnt = FnChkDBNull(.Item("GetGridRowsCnt"), "Int32")
                HDNOprtn.Value = FnChkDBNull(.Item("Oprtn"), "String")
                HDNTxnSrc.Value = FnChkDBNull(.Item("TxnSrc"), "String")
                HDNScrID.Value = FnChkDBNull(.Item("ScrID"), "String")
            End With

            dr = Nothing
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                dr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dr)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                DTXTOprID.Text = FnChkDBNull(.Item("DOprID"), "String")
                DirectCast(TXTOprID, TextBox).Text = FnChkDBNull(.Item("OprID"), "String")
                LBLBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                ' InsGrpID is written through the TextBox Text property rather than NumericValue,
                ' so the Double from the row appears as text.
                DirectCast(TTNInsGrpID, TextBox).Text = FnChkDBNull(.Item("InsGrpID"), "Double")
                ' Clearing first ensures that at most the matching item ends up selected, rather
                ' than the earlier choice staying selected beside it.
                CBOCyID.ClearSelection()
                ' A stored CyID that is not in the list leaves no item selected.
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                DirectCast(TXTBrID, TextBox).Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                DirectCast(TXTAcctID, TextBox).Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNPrdID.Value = FnChkDBNull(.Item("PrdID"), "String")
                DTXTBRSPrdId.Text = FnChkDBNull(.Item("DBRSPrdId"), "String")
                DirectCast(TXTBRSPrdId, TextBox).Text = FnChkDBNull(.Item("BRSPrdId"), "String")
                DirectCast(TXTDistTo, TextBox).Text = FnChkDBNull(.Item("DistTo"), "String")
                DirectCast(TXTBRSAcctID, TextBox).Text = FnChkDBNull(.Item("BRSAcctID"), "String")
                DirectCast(TXTDepreAmt, TextBox).Text = FnChkDBNull(.Item("DepreAmt"), "String")
                DTXTCheqNo.Text = FnChkDBNull(.Item("DCheqNo"), "String")
                DirectCast(TXTCheqNo, TextBox).Text = FnChkDBNull(.Item("CheqNo"), "String")
                TTDInstrDt.Text = FnChkDBNull(.Item("InstrDt"), "String")
                DirectCast(TXTNumDD, TextBox).Text = FnChkDBNull(.Item("NoOfDD"), "String")
                HdnNoOfDD.Value = FnChkDBNull(.Item("HdnNoOfDD"), "String")
            End With

            dr = Nothing
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            'Added for CE task for OMtask


            dr = Nothing
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ' FnGetOMTaskGroup receives the whole dataset once TBLOMTASK has a row.
            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the non-key fields and the hidden state. The key fields reset by FnClearKeyCtls, plus
    ''' CBOCyID, the BrID pair, HDNPrdID, HDNOprBrID and LBLBusnDt, keep their values.
    ''' </summary>
    Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""
            DirectCast(TXTAcctID, TextBox).Text = ""
            DTXTBRSPrdId.Text = ""
            DirectCast(TXTBRSPrdId, TextBox).Text = ""
            DirectCast(TXTDistTo, TextBox).Text = ""
            DirectCast(TXTBRSAcctID, TextBox).Text = ""
            DirectCast(TXTDepreAmt, TextBox).Text = ""
            DTXTCheqNo.Text = ""
            DirectCast(TXTCheqNo, TextBox).Text = ""
            HdnNoOfDD.Value = ""
            TTDInstrDt.Text = ""
            ' The grid is kept only when ToolTxt holds N after trimming, so " N " also keeps it.
            ' Any other value, including an empty one, clears the grid.
            If Not ToolTxt.Value.Trim() = "N" Then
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
    ''' Resets the key fields: the checkbox becomes False, and the OprID pair and InsGrpID become
    ''' empty text.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = ""
            DirectCast(TXTOprID, TextBox).Text = ""
            DirectCast(TTNInsGrpID, TextBox).Text = ""

        Catch
            Throw
        End Try
    End Function
    'Sub for Focus to First Control 
    Function FnFocusToFirstCtl()
        Try

            ' Both branches do the same thing. Focus moves to CBOCyID only when it is enabled;
            ' otherwise no focus is set.
            If (IsChildPage) Then
                If CBOCyID.Enabled Then
                    ' SetFocus with a string takes the control's client ID, so CBOCyID must render
                    ' with exactly that ID for the focus to land.
                    SetFocus("CBOCyID")
                End If
            Else
                If CBOCyID.Enabled Then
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
#End Region

End Class
