' Copies the share-opening screen's controls into a four-table DataSet (dsFlds), sends it as XML
' through objOMan to save, fetch or delete, and loads the XML reply back into that same DataSet.
' FnInitDataset builds the tables and must run before FnAssignToDataset, which looks each table up
' by name and fills its first row from the controls. Each persistence method runs the same steps
' in order: snapshot the controls, stamp evDateTime, serialize with objXmlMsg, call objOMan, parse
' the reply into dsFlds, then call FnExecuteTask(False). FnRetSessionVar resolves the toolbar mode
' from the screen type, the operation tag or the session, and prepares the page for that mode. The
' methods share the class fields dsFlds, ColnEntVar, StrErrMsg, StrRtnErrMsg, StrDetXmlSchema and
' blnAllowOverride.
Imports TTSharedFunctions.clsSharedFunc
Imports TTProcBS


Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

#Region "FnRetSessionVar"
    ''' <summary>
    ''' The mode is chosen in a fixed order: StrScrType "V" forces view mode, an evOprtnTag of "Z"
    ''' defers to the parent page's action stored in session, and any other tag is used as it is.
    ''' For example, StrScrType "E" with tag "N" gives ToolTxt "N".
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            TXTBrID.Text = Session("BrID")
            TXTAcctID.Text = Session("CusID")

            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            ElseIf FnRtnColValue("evOprtnTag") = "Z" Then
                ToolTxt.Value = Session("ParentPgAction")
            Else
                ToolTxt.Value = FnRtnColValue("evOprtnTag")
            End If
            Dim strDate, StrArrOmTask(), StrScript As String
            ' The resolved mode is written back to evOprtnTag before the controls are copied, so
            ' the dataset and ToolTxt agree on the operation.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)
                Case "H"
                    ' Mode "H" leaves both clear flags False and shows the non-key fields. Unlike
                    ' the other modes, it does not reload business options or the denomination
                    ' XML.
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    Dim StrLnkedTxnID(2) As String
                    ' The returned array replaces the two-element array declared above, so its
                    ' length is whatever FnGetUnAuthorizedTxnId returns.
                    StrLnkedTxnID = FnGetUnAuthorizedTxnId(TXTBrID.Text, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), TXTOprID.Text, LBLBusnDt.Text, TTNInsGrpID.Text)
                    ' A first element of "-1" means element 1 holds the pending transaction's key.
                    ' Any other value stores "-1" as the key and sets IsFromPostBack.
                    If StrLnkedTxnID(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrLnkedTxnID(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        ViewState("IsFromPostBack") = True
                    End If
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBCusShrOpening, Nothing)
                    FnGHUToolBarAction("U", True)
                    ' ShowPending "Y" is read back by FnAssignToDataset into the AppropReq column
                    ' on the next save or fetch.
                    TTBCusShrOpening.ShowPending = "Y"

                Case "N"
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBCusShrOpening, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBCusShrOpening.ShowPending = "Y"
                    ' In new mode, a startup script runs fnOMCall on the account ID box when the
                    ' page loads in the browser. Registering under the key "OprtnType" emits the
                    ' script only once per response.
                    StrScript = "<SCRIPT language='javascript'>fnOMCall(document.getElementById('TXTAcctID'),event);</SCRIPT>"
                    RegisterStartupScript("OprtnType", StrScript)
                Case Else
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBCusShrOpening, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBCusShrOpening.ShowPending = "Y"
            End Select
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace. The same
            ' pattern is used by every method here.
            Throw
        End Try
    End Function
#End Region

#Region "FnSaveValues"
    ''' <summary>
    ''' Returns element 0 of objOMan's reply. Element 1 is XML that is parsed back into dsFlds, so
    ''' after the call the dataset holds the server's values rather than the control values that
    ''' were sent.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXmlRetMsg() As String
            ' The dataset is serialized together with ColnEntVar, and blnAllowOverride is passed
            ' through unchanged to FnSetToDB.
            StrXmlRetMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply is parsed into the same ColnEntVar and dsFlds that were serialized, using
            ' StrDetXmlSchema, with StrRtnErrMsg passed alongside.
            objXmlMsg.FuncGetXMLString(StrXmlRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrXmlRetMsg(0)
            ' FnExecuteTask runs only after the reply is loaded, so it works on the returned
            ' values.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRetValues"
    ''' <summary>
    ''' Matches FnSaveValues step for step, except that the call goes to FnFetchFrmDB and the result
    ''' is typed as String.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim StrXmlRetMsg() As String
            StrXmlRetMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrXmlRetMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetUnauthorised"
    ''' <summary>
    ''' Its body is identical to FnRetValues. Which record comes back depends only on the values and
    ''' operation tag already placed in dsFlds before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim StrXmlRetMsg() As String
            StrXmlRetMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrXmlRetMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetHistoryValues"
    ''' <summary>
    ''' Same sequence as FnRetValues. The fetch is distinguished only by the dataset contents sent
    ''' to FnFetchFrmDB.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXmlRetMsg() As String
            StrXmlRetMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrXmlRetMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetDraftValues"
    ''' <summary>
    ''' Same sequence as FnRetValues. Only the dataset contents distinguish this fetch from the
    ''' others.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXmlRetMsg() As String
            StrXmlRetMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrXmlRetMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnDeleteValues"
    ''' <summary>
    ''' Follows the save and fetch pattern but calls FnDeleteFrmDB. Element 0 of the reply is
    ''' returned and element 1 is reloaded into dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXmlRetMsg() As String
            StrXmlRetMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrXmlRetMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnInitDataset"
    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL holding four tables, each with exactly one
    ''' row. It returns the DataSet's XML schema as a string.
    ''' </summary>
    Public Function FnInitDataset() As String
        Try
            Dim dr As DataRow
            Dim dc As DataColumnCollection
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("TBLCONTROL")
            ' The row is added before the columns exist. Columns added afterwards extend the
            ' existing row, whose cells start as DBNull.
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            dc = dsFlds.Tables("TBLCONTROL").Columns
            With dc
                .Add("CHKForIDH", Type.GetType("System.String"))
                .Add("Image", Type.GetType("System.String"))
                .Add("ShareAmount", Type.GetType("System.String"))
                .Add("BOXML", Type.GetType("System.String"))
                ' HdrCnt and GetGridRowsCnt are Int32 columns, and InsGrpID and NoOfShr are
                ' Double. A value that cannot convert to these types throws when FnAssignToDataset
                ' assigns it.
                .Add("HdrCnt", Type.GetType("System.Int32"))
                .Add("TotalXML", Type.GetType("System.String"))
                .Add("DeletedRec", Type.GetType("System.String"))
                .Add("AppropReq", Type.GetType("System.String"))
                .Add("PendingApp", Type.GetType("System.String"))
                .Add("ActualApp", Type.GetType("System.String"))
                .Add("BusnColumns", Type.GetType("System.String"))
                .Add("BusnHdnColumns", Type.GetType("System.String"))
                .Add("GetGridRowsCnt", Type.GetType("System.Int32"))
                .Add("BOGrdXML", Type.GetType("System.String"))
                .Add("BOTotXML", Type.GetType("System.String"))
                .Add("BOGrdCols", Type.GetType("System.String"))
                .Add("BODynCtrlXML", Type.GetType("System.String"))
                .Add("BODynXML", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("OprtnMode", Type.GetType("System.String"))
                .Add("TxnSrc", Type.GetType("System.String"))
                .Add("ImageHdn", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("ShrSusTxnID", Type.GetType("System.String"))
                .Add("SusTxnAmt", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tShrInstLdgrHdr")
            dr = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
            dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(dr)
            dc = dsFlds.Tables("CUS_tShrInstLdgrHdr").Columns
            With dc
                .Add("DOprID", Type.GetType("System.String"))
                .Add("OprID", Type.GetType("System.String"))
                .Add("BusnDt", Type.GetType("System.String"))
                .Add("CyID", Type.GetType("System.String"))
                .Add("InsGrpID", Type.GetType("System.Double"))
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("NoOfShr", Type.GetType("System.Double"))
                .Add("ShrAmt", Type.GetType("System.String"))
                .Add("CertNo", Type.GetType("System.String"))
                .Add("DistFrom", Type.GetType("System.String"))
                .Add("DistTo", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            dc = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dc
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            ' TBLOMTASK holds per-control directives (enable, visible, read-only, row hide, clear,
            ' focus). FnAssignToDataset does not fill it; it only passes the dataset to
            ' ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            dc = dsFlds.Tables("TBLOMTASK").Columns
            With dc
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
            ' The schema string describes all four tables and the column types declared above.
            Return dsFlds.GetXmlSchema()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnAssignToDataset"
    ''' <summary>
    ''' Overwrites row 0 of each table with the current control values. If a table has no rows, for
    ''' example after a reply was parsed into it, a blank row is added first.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim dr, dr1, dr2, drTBLTask As DataRow


            ' The rows are indexed at position 0 below, so this guard prevents an out-of-range
            ' error on an emptied table.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
                .Item("Image") = HDNImageHdn.Value.ToString
                .Item("ShareAmount") = LBLShareAmount.Text.ToString
                ' The grid's XML, counts, pending and actual appropriation values, and column
                ' lists are read from the TTBCusShrOpening control at call time.
                .Item("BOXML") = TTBCusShrOpening.GetXML()
                .Item("HdrCnt") = TTBCusShrOpening.GetHdrCnt()
                .Item("TotalXML") = TTBCusShrOpening.GetTotalXML()
                .Item("DeletedRec") = TTBCusShrOpening.GetDeletedRec()
                .Item("AppropReq") = TTBCusShrOpening.ShowPending()
                .Item("PendingApp") = TTBCusShrOpening.GetPendingApp()
                .Item("ActualApp") = TTBCusShrOpening.GetActualApp()
                .Item("BusnColumns") = TTBCusShrOpening.BusnColumns()
                .Item("BusnHdnColumns") = TTBCusShrOpening.BusnHdnColumns()
                .Item("GetGridRowsCnt") = TTBCusShrOpening.GetGridRowsCnt()
                ' The BO grid and dynamic-control XML columns are reset to empty strings on every
                ' snapshot, so values loaded from an earlier reply are not sent again.
                .Item("BOGrdXML") = ""
                .Item("BOTotXML") = ""
                .Item("BOGrdCols") = ""
                .Item("BODynCtrlXML") = ""
                .Item("BODynXML") = ""
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                .Item("OprtnMode") = HDNOprtnMode.Value.ToString
                .Item("TxnSrc") = HDNTxnSrc.Value.ToString
                .Item("ImageHdn") = HDNImageHdn.Value.ToString
                .Item("CusID") = HDNCusID.Value.ToString
                .Item("ShrSusTxnID") = HdnSusTxnID.Value
                .Item("SusTxnAmt") = HdnSusTxnAmt.Value
                ' A non-empty business date is parsed with CDate under the current culture and
                ' rewritten as dd/MM/yyyy, both in the dataset and in the hidden field. Text that
                ' CDate cannot parse throws InvalidCastException, which is rethrown.
                If HdnBusnsDate.Value <> "" Then
                    HdnBusnsDate.Value = CDate(HdnBusnsDate.Value).ToString("dd/MM/yyyy")
                    .Item("BusnsDate") = HdnBusnsDate.Value
                Else
                    .Item("BusnsDate") = HdnBusnsDate.Value
                End If
            End With

            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                dr1 = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(dr1)
            End If
            With dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)
                .Item("DOprID") = DTXTOprID.Text.ToString
                .Item("OprID") = TXTOprID.Text.ToString
                .Item("BusnDt") = LBLBusnDt.Text.ToString
                ' Requires the currency list to have a selected item; with none, SelectedItem is
                ' Nothing and reading its Value throws.
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString
                ' NumericValue from the numeric boxes goes into the Double columns InsGrpID and
                ' NoOfShr.
                .Item("InsGrpID") = TTNInsGrpID.NumericValue
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DAcctID") = DTXTAcctID.Text.ToString
                .Item("AcctID") = TXTAcctID.Text.ToString
                .Item("NoOfShr") = TTNNoOfShr.NumericValue
                .Item("ShrAmt") = LBLShrAmt.Text.ToString
                .Item("CertNo") = TXTCertNo.Text.ToString
                .Item("DistFrom") = TXTDistFrom.Text.ToString
                .Item("DistTo") = TXTDistTo.Text.ToString
                .Item("PrdID") = HDNPrdID.Value.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr2 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr2)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drTBLTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTBLTask)
            End If
            ' Runs only after TBLOMTASK is guaranteed to have a row, and receives the whole
            ' dataset.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
