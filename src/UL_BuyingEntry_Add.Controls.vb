Option Explicit On
Imports System
Imports System.Data
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Partial Public Class UL_BuyingEntry_Add
    Inherits System.Web.UI.Page
    '***Description : This function is used to initialize DataSet								***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnInitDataset()
        Try
            Dim dr As DataRow					'To hold a row of the table TBLCONTROL.
            Dim dCol As DataColumnCollection	'To hold the Column collection of the table TBLCONTROL.
            '------ Initialize the Dataset with the table TBLCONTROL -------------
            dsFlds = New DataSet
            ' DataSetName becomes the root element name when the dataset is written as XML.
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            ' The row is added before any column exists, so every column added after it starts as
            ' DBNull in that row. This is why FnRetriveFromDs passes each value through
            ' FnChkDBNull rather than reading it directly.
            dr = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            dCol = dsFlds.Tables("TBLCONTROL").Columns
            With dCol
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("DFundCode", System.Type.GetType("System.String"))
                .Add("FundCode", System.Type.GetType("System.String"))
                .Add("FundName", System.Type.GetType("System.String"))
                .Add("FundType", System.Type.GetType("System.String"))
                .Add("LockInType", System.Type.GetType("System.String"))
                .Add("InvestmentType", System.Type.GetType("System.String"))
                .Add("Quantity", System.Type.GetType("System.String"))
                .Add("BuyDate", System.Type.GetType("System.String"))
                ' NAVPrice, Brokerageamt and NetRate are the only Double columns. Quantity, Stt,
                ' TotalValue and both dates are stored as the text typed on screen.
                .Add("NAVPrice", System.Type.GetType("System.Double"))
                .Add("Brokerageamt", System.Type.GetType("System.Double"))
                .Add("NetRate", System.Type.GetType("System.Double"))
                .Add("Stt", System.Type.GetType("System.String"))
                .Add("TotalValue", System.Type.GetType("System.String"))
                .Add("VoucherDate", System.Type.GetType("System.String"))
                .Add("VoucherNo", System.Type.GetType("System.String"))
                .Add("ChequeNo", System.Type.GetType("System.String"))
                .Add("BankAccount", System.Type.GetType("System.String"))
                .Add("Broker", System.Type.GetType("System.String"))
            End With

            '------ Initialize the Dataset with the table TBLCONTROLDEF -------------
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            dCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            dCol = dsFlds.Tables("TBLOMTASK").Columns
            ' TBLOMTASK holds one row of per-control settings: enabled, visible, read-only,
            ' row-hidden, clear and focus.
            dCol.Add("CTLID", System.Type.GetType("System.String"))
            dCol.Add("ENABLE", System.Type.GetType("System.String"))
            dCol.Add("VISIBLE", System.Type.GetType("System.String"))
            dCol.Add("READONLY", System.Type.GetType("System.String"))
            dCol.Add("ROWHIDE", System.Type.GetType("System.String"))
            dCol.Add("CLEARCTL", System.Type.GetType("System.String"))
            dCol.Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
        Catch
            ' Exceptions are rethrown unchanged, keeping the original stack trace for the caller.
            Throw
        End Try
    End Function
    '***Description : This function is used to bind the DataSet with values before saving		***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnAssignToDataset()
        Try

            Dim dr As DataRow					'To hold a row of the table TBLCONTROL.
            Dim drc As DataRow					'To hold a row of the table TBLCONTROLDEF.
            Dim drT As DataRow					'To hold a row of the table TBLOMTASK.
            '--- Get the DataRow object to assign the screen values ---
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            ' Every table holds a single working row, and all methods read and write Rows(0). The
            ' check above adds a blank row when the table is empty, so this index exists.
            dr = dsFlds.Tables("TBLCONTROL").Rows(0)
            '--- Assign the screen values to the table TBLCONTROL data row--
            dr("AcctID") = TXTAcctID.Text.ToString
            dr("DFundCode") = DTXTFundCode.Text.ToString
            dr("FundCode") = TXTFundCode.Text.ToString
            dr("FundName") = TXTFundName.Text.ToString
            ' SelectedItem.Value is read without a check. Each of these three lists needs a
            ' selected item when this runs.
            dr("FundType") = CBOFundType.SelectedItem.Value.ToString
            dr("LockInType") = CBOLockInType.SelectedItem.Value.ToString
            dr("InvestmentType") = CBOInvestmentType.SelectedItem.Value.ToString
            dr("Quantity") = TXTQuantity.Text.ToString
            dr("BuyDate") = TTDBuyDate.Text.ToString
            ' NumericValue is stored into the Double columns, while FnRetriveFromDs writes the
            ' values back through Text. The screen-to-dataset and dataset-to-screen paths
            ' therefore go through different properties.
            dr("NAVPrice") = TTNNAVPrice.NumericValue
            dr("Brokerageamt") = TTNBrokerageamt.NumericValue
            dr("NetRate") = TTNNetRate.NumericValue
            dr("Stt") = TXTStt.Text.ToString
            dr("TotalValue") = TXTTotalValue.Text.ToString
            dr("VoucherDate") = TTDVoucherDate.Text.ToString
            dr("VoucherNo") = TXTVoucherNo.Text.ToString
            dr("ChequeNo") = TXTChequeNo.Text.ToString
            dr("BankAccount") = TXTBankAccount.Text.ToString
            dr("Broker") = TXTBroker.Text.ToString
            '--- Get the DataRow object to assign the screen values ---
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drc = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drc)
            End If
            drc = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            '--- Assign the screen values in the HTML Hidden control to the table TBLCONTROLDEF data row--
            drc("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            ' The hidden fields carry page state through the dataset to the back end alongside the
            ' visible fields.
            drc("URL") = HDN_URL.Value.ToString
            drc("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drc("DisableAll") = HDNDisableAll.Value.ToString

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drT = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drT)
            End If
            ' The TBLOMTASK row is made to exist before ProcClearOMTaskDS receives the dataset.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to populate the screen fields from the Dataset		***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnRetriveFromDs()
        Try
            ' The status-bar texts come from FnRtnColValue and are filled before the form fields.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim dr As DataRow					'To hold a row of the table TBLCONTROL.
            Dim drc As DataRow					'To hold a row of the table TBLCONTROLDEF.
            Dim drT As DataRow					'To hold a row of the table TBLOMTASK.
            '--- Get the Datarow object with values to be displayed on the user interface ---
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            dr = dsFlds.Tables("TBLCONTROL").Rows(0)
            '--- Assign the values in the table TBLCONTROL data row to the user interface controls---
            TXTAcctID.Text = FnChkDBNull(dr("AcctID"), "String")
            DTXTFundCode.Text = FnChkDBNull(dr("DFundCode"), "String")
            TXTFundCode.Text = FnChkDBNull(dr("FundCode"), "String")
            TXTFundName.Text = FnChkDBNull(dr("FundName"), "String")
            ' The selection is cleared first so that only the item found below ends up selected. A
            ' single-selection list does not accept two selected items.
            CBOFundType.ClearSelection()
            ' FindByValue returns Nothing when no item has the stored value, and setting Selected
            ' on Nothing then fails. Each stored FundType, LockInType and InvestmentType must
            ' match an item value in its list, including the empty string written by
            ' FnClearDataset.
            CBOFundType.Items.FindByValue(FnChkDBNull(dr("FundType"), "String")).Selected = True
            CBOLockInType.ClearSelection()
            CBOLockInType.Items.FindByValue(FnChkDBNull(dr("LockInType"), "String")).Selected = True
            CBOInvestmentType.ClearSelection()
            CBOInvestmentType.Items.FindByValue(FnChkDBNull(dr("InvestmentType"), "String")).Selected = True
            TXTQuantity.Text = FnChkDBNull(dr("Quantity"), "String")
            TTDBuyDate.Text = FnChkDBNull(dr("BuyDate"), "String")
            TTNNAVPrice.Text = FnChkDBNull(dr("NAVPrice"), "Double")
            TTNBrokerageamt.Text = FnChkDBNull(dr("Brokerageamt"), "Double")
            TTNNetRate.Text = FnChkDBNull(dr("NetRate"), "Double")
            TXTStt.Text = FnChkDBNull(dr("Stt"), "String")
            TXTTotalValue.Text = FnChkDBNull(dr("TotalValue"), "String")
            TTDVoucherDate.Text = FnChkDBNull(dr("VoucherDate"), "String")
            TXTVoucherNo.Text = FnChkDBNull(dr("VoucherNo"), "String")
            TXTChequeNo.Text = FnChkDBNull(dr("ChequeNo"), "String")
            TXTBankAccount.Text = FnChkDBNull(dr("BankAccount"), "String")
            TXTBroker.Text = FnChkDBNull(dr("Broker"), "String")

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drc = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drc)
            End If
            drc = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            '--- Assign the values in the table TBLCONTROLDEF data row to the HTML Hidden control on the screen ---
            HDN_HDU_PK_ID.Value = FnChkDBNull(drc("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(drc("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(drc("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(drc("DisableAll"), "String")
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drT = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drT)
            End If
            ' FnGetOMTaskGroup is called only after all three tables are known to hold a row.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to reset all the Parent form fields					***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to reset all the screen fields						***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnClearCtls()
        Try

            ' TXTAcctID is not cleared here. The account key is reset only by FnClearKeyCtls, so
            ' clearing the detail fields keeps the account on screen.
            DTXTFundCode.Text = ""
            TXTFundCode.Text = ""
            TXTFundName.Text = ""
            CBOFundType.ClearSelection()
            CBOLockInType.ClearSelection()
            CBOInvestmentType.ClearSelection()
            TXTQuantity.Text = ""
            TTDBuyDate.Text = ""
            TTNNAVPrice.Text = ""
            TTNBrokerageamt.Text = ""
            TTNNetRate.Text = ""
            TXTStt.Text = ""
            TXTTotalValue.Text = ""
            TTDVoucherDate.Text = ""
            TXTVoucherNo.Text = ""
            TXTChequeNo.Text = ""
            TXTBankAccount.Text = ""
            TXTBroker.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to reset all the Parent Form key fields				***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to reset all the screen key fields					***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnClearKeyCtls()
        Try
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to set the focus to the first control			   	***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnFocusToFirstCtl()
        Try
            ' Both branches set the same focus, so IsChildPage does not change the result. No
            ' focus call is made when TXTFundCode is disabled.
            If IsChildPage Then
                If TXTFundCode.Enabled Then SetFocus("TXTFundCode")
            Else
                If TXTFundCode.Enabled Then SetFocus("TXTFundCode")
            End If
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the Parent Form screen fields		***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the screen fields					***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

            ' TXTAcctID is left out because it is the key field, and FnEnableKeyCtls switches it
            ' the opposite way in FnShowNonKeyFlds. DTXTFundCode is not switched by this method.
            TXTFundCode.Enabled = Enabled
            TXTFundName.Enabled = Enabled
            CBOFundType.Enabled = Enabled
            CBOLockInType.Enabled = Enabled
            CBOInvestmentType.Enabled = Enabled
            TXTQuantity.Enabled = Enabled
            TTDBuyDate.Enabled = Enabled
            TTNNAVPrice.Enabled = Enabled
            TTNBrokerageamt.Enabled = Enabled
            TTNNetRate.Enabled = Enabled
            TXTStt.Enabled = Enabled
            TXTTotalValue.Enabled = Enabled
            TTDVoucherDate.Enabled = Enabled
            TXTVoucherNo.Enabled = Enabled
            TXTChequeNo.Enabled = Enabled
            TXTBankAccount.Enabled = Enabled
            TXTBroker.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the Parent Form Button controls	***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the Button controls				***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the Parent Form key fields			***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the screen key fields				***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the Parent Form sub key fields		***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the screen sub key fields			***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTAcctID.Disabled = Not Enabled
            ' The old class is removed before one is added, so the lookup button ends up with
            ' exactly one of "find" or "finddisabled", matching its Disabled state.
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the Parent Form sub screen fields	***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to enable/disable the screen sub fields				***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTFundCode.Disabled = Not Enabled
            ' The fund-code lookup button follows the same rule as the account lookup: Disabled is
            ' the inverse of Enabled, and the class is swapped to match.
            TTFTXTFundCode.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTFundCode.Attributes.Add("Class", "find")
            Else
                TTFTXTFundCode.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    '***Description :  This function is used to get or set the screen values from or into		***
    '***				a hidden html variable.												   	***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            ' Only the SetXml True case does anything. It copies the value of column CtlName in
            ' row 0 of TableName into Hdnxml, and that table must already hold a row.
            If SetXml = True Then

                ' TableName and CtlName must name an existing table and column of dsFlds.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to reset all the data rows in the Dataset			***
    '***Parameters  : 																	   	***
    '******************************************************************************
    Public Function FnClearDataset()
        Try
            '--- Get the Datarow object with values to be displayed on the user interface ---
            Dim dr As DataRow					'To hold a row of the table TBLCONTROL.
            Dim drc As DataRow					'To hold a row of the table TBLCONTROLDEF.
            Dim drT As DataRow					'To hold a row of the table TBLOMTASK.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            dr = dsFlds.Tables("TBLCONTROL").Rows(0)
            '--- Reset all the data row value for the table TBLCONTROL to empty ---
            dr("AcctID") = ""
            dr("DFundCode") = ""
            dr("FundCode") = ""
            dr("FundName") = ""
            dr("FundType") = ""
            dr("LockInType") = ""
            dr("InvestmentType") = ""
            dr("Quantity") = ""
            dr("BuyDate") = ""
            ' The three price columns are typed Double, so they are reset to 0 rather than an
            ' empty string. An empty string cannot be converted into a Double column.
            dr("NAVPrice") = 0
            dr("Brokerageamt") = 0
            dr("NetRate") = 0
            dr("Stt") = ""
            dr("TotalValue") = ""
            dr("VoucherDate") = ""
            dr("VoucherNo") = ""
            dr("ChequeNo") = ""
            dr("BankAccount") = ""
            dr("Broker") = ""

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drc = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drc)
            End If
            drc = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            '--- Reset all the data row value for the table TBLCONTROLDEF to empty ---
            drc("HDU_PK_ID") = ""
            drc("URL") = ""
            drc("DynTlBrChange") = ""
            drc("DisableAll") = ""

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drT = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drT)
            End If
            ' The TBLOMTASK row is ensured and then handed to ProcClearOMTaskDS, the same as after
            ' assigning screen values.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to show or hide the screen fields					***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page the parent-form controls are disabled whatever ShwNonKeyflds is.
            ' Otherwise they follow the same opposite-state rule as this page's own controls.
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            ' Key fields always get the opposite state of the non-key fields. When details are
            ' editable the account is locked, and when the account is editable the details are
            ' locked.
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Focus goes to the first control of whichever group was just enabled. Pass IsSetFocus
            ' as False to leave focus unchanged.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to set the focus to the first key control		   	***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnFocusToFirstKCtl()
        Try

            ' Both branches behave the same. TXTAcctID gets focus only when it is enabled.
            If IsChildPage Then
                If TXTAcctID.Enabled Then SetFocus("TXTAcctID")
            Else
                If TXTAcctID.Enabled Then SetFocus("TXTAcctID")
            End If
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to set the values into the Dataset and send it 	 	***
    '***				to the OM component													  	***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnExecuteValues()
        Try
            '---Assign the UI values in to the Dataset---
            FnAssignToDataset()
            ' evDateTime is the date in Global_asax.DateFormat, then two spaces, then TimeOfDay in
            ' full. For example the time part reads "14:05:09.1234567", fractional seconds
            ' included.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Arr As String()
            '---Call the Class to Save the values background---
            Arr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Arr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = Arr(0)
            ' This runs only after dsFlds has been refreshed from the returned XML, so it sees
            ' what the back end sent rather than what the screen sent.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to set the values into the Dataset and send it		***
    '***				to the OM component for printing										  	***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnPrintValues()
        Try
            '---Assign the UI values in to the Dataset---
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Arr As String()
            '---Call the Class to Save the values background---
            Arr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Arr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = Arr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to set the values into the Dataset and call the	 	***
    '***				UIEvent of the OM component										  	  		***
    '***Parameters  : 															  				***
    '******************************************************************************
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Arr As String()
            ' This works like FnExecuteValues, but also passes the control name and event name, so
            ' the back end can tell which UI event fired.
            Arr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Arr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = Arr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    '***Description : This function is used to set the values into the Dataset and call the	 	***
    '***				Page Initialize of the OM component								  	  		***
    '***Parameters  : 															  	  		***
    '******************************************************************************
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arr() As String
            ' FnAssignToDataset is not called here. The page-initialize call sends dsFlds as it
            ' currently stands, not the screen values.
            arr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
End Class
