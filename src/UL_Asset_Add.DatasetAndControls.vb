' Moves the asset form's state between its web controls and the shared DataSet dsFlds.
' FnInitDataset has to run first: it builds the DETAIL dataset with three tables of one row each.
' TBLCONTROL holds field values, TBLCONTROLDEF holds hidden-control settings and TBLOMTASK holds
' per-control state columns. FnAssignToDataset copies the controls into row 0 of each table, and
' FnRetriveFromDs copies them back, encoding or decoding the two remark fields through objEncoder
' on the way. The clear routines reset the controls in two groups, key fields and everything else,
' and FnFocusToFirstCtl places the initial focus.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel
Imports System.Web
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime
Imports TTUserAcct
Imports BaseC
Imports System.Web.Security.AntiXss
Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

    ' /// <summary>
    '''' /// VDF Generation - Initialize dataset with tables and columns.
    '''' /// </summary>
    '''' <returns></returns>
    '''' <remarks></remarks>
    Function FnInitDataset()
        Try

            Dim ocol As DataColumnCollection
            Dim orow As DataRow
            ' A new DataSet replaces any earlier one, so calling this again discards every value
            ' FnAssignToDataset stored.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Control table and columns
            dsFlds.Tables.Add("TBLCONTROL")
            ' The single row is added before any columns exist. Columns added afterwards still
            ' apply to it, and its cells hold DBNull until they are written. The other methods
            ' rely on this one-row shape and only ever read or write Rows(0).
            orow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(orow)
            ocol = dsFlds.Tables("TBLCONTROL").Columns
            With ocol
                ' Every column is typed as String, including dates, quantities and prices, so
                ' values are kept exactly as typed and nothing is parsed or validated at this
                ' stage.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("TransferBrID", Type.GetType("System.String"))
                .Add("OprBrId", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAccountID", Type.GetType("System.String"))
                .Add("AccountID", Type.GetType("System.String"))
                .Add("DNewAccountID", Type.GetType("System.String"))
                .Add("NewAccountID", Type.GetType("System.String"))
                .Add("AssetDesc", Type.GetType("System.String"))
                .Add("DAssetSubCategory", Type.GetType("System.String"))
                .Add("AssetSubCategory", Type.GetType("System.String"))
                .Add("HardDiskCapacity", Type.GetType("System.String"))
                .Add("RamCapacity", Type.GetType("System.String"))
                .Add("Speed", Type.GetType("System.String"))
                .Add("DSellerCode", Type.GetType("System.String"))
                .Add("SellerCode", Type.GetType("System.String"))
                .Add("AssetType", Type.GetType("System.String"))
                .Add("InvoiceNo", Type.GetType("System.String"))
                .Add("InvoiceDate", Type.GetType("System.String"))
                .Add("DateOfPurchase", Type.GetType("System.String"))
                .Add("DateOfInstall", Type.GetType("System.String"))
                .Add("Qty", Type.GetType("System.String"))
                .Add("PriceForQty", Type.GetType("System.String"))
                .Add("TotalPrice", Type.GetType("System.String"))
                .Add("DServiceProvider", Type.GetType("System.String"))
                .Add("ServiceProvider", Type.GetType("System.String"))
                .Add("GuranteePeriod", Type.GetType("System.String"))
                .Add("GuranteeExpDate", Type.GetType("System.String"))
                .Add("PolicyNo", Type.GetType("System.String"))
                .Add("DateOfInsurance", Type.GetType("System.String"))
                .Add("DateOfExpiry", Type.GetType("System.String"))
                .Add("InsuranceCompanyValue", Type.GetType("System.String"))
                .Add("InsuranceValue", Type.GetType("System.String"))
                .Add("PremiumPaid", Type.GetType("System.String"))
                .Add("ProvForDepre", Type.GetType("System.String"))
                .Add("ClosureMode", Type.GetType("System.String"))
                .Add("ClosureDate", Type.GetType("System.String"))
                .Add("DOldAcctLink", Type.GetType("System.String"))
                .Add("OldAcctLink", Type.GetType("System.String"))
                .Add("SplRmk1", Type.GetType("System.String"))
                .Add("SplRmk2", Type.GetType("System.String"))

            End With

            'Control_Def table and columns
            dsFlds.Tables.Add("TBLCONTROLDEF")
            orow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(orow)
            ocol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With ocol
                ' These four columns mirror the HDN hidden controls one for one, so the page
                ' settings they hold travel with the same dataset as the visible fields.
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With


            'Control ROW Specific table and columns

            dsFlds.Tables.Add("TBLOMTASK")
            orow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(orow)
            ocol = dsFlds.Tables("TBLOMTASK").Columns
            With ocol
                ' CTLID names a control and the other columns hold its enable, visible, read-only,
                ' row-hide, clear and focus settings as strings; the table is passed whole to
                ' ProcClearOMTaskDS and FnGetOMTaskGroup.
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so this
            ' Try adds no handling of its own; the same pattern is used by every method here.
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try

            Dim orow As DataRow
            Dim orowRO As DataRow
            Dim orowDef As DataRow

            'Control table 
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then
                orow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(orow)
            Else
            End If
            ' Only Rows(0) is written; any further rows would be left as they are.
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)

            orowRO("DBrID") = DTXTBrID.Text.ToString
            orowRO("BrID") = TXTBrID.Text.ToString
            orowRO("TransferBrID") = TXTTBrID.text.ToString
            orowRO("OprBrId") = HDNOprBrId.Value.ToString
            orowRO("DPrdID") = DTXTPrdID.Text.ToString
            orowRO("PrdID") = TXTPrdID.Text.ToString
            orowRO("DAccountID") = DTXTAccountID.Text.ToString
            orowRO("AccountID") = TXTAccountID.Text.ToString
            orowRO("NewAccountID") = TXTNewAccountID.Text.ToString
            orowRO("AssetDesc") = TXTAssetDesc.Text.ToString
            ' DataRow lookup by name falls back to a case-insensitive match, so
            ' "DAssetSubcategory" reaches the DAssetSubCategory column; a name that matched no
            ' column in any casing would throw ArgumentException.
            orowRO("DAssetSubcategory") = DTXTAssetSubCategory.Text.ToString
            orowRO("AssetSubcategory") = TXTAssetSubCategory.Text.ToString
            orowRO("HardDiskCapacity") = TXTHardDiskCapacity.Text.toString
            orowRO("RamCapacity") = TXTRamCapacity.Text.ToString
            orowRO("Speed") = TXTSpeed.text.ToString
            orowRO("DSellerCode") = DTXTSellerCode.Text.ToString
            orowRO("SellerCode") = TxtSellerCode.text.ToString
            ' Stores the selected item's Value rather than its display text, because
            ' FnRetriveFromDs restores the choice with FindByValue.
            orowRO("AssetType") = CBOAssetType.SelectedItem.Value.ToString
            orowRO("InvoiceNo") = TxtInvoiceNo.Text.ToString
            orowRO("InvoiceDate") = TTDInvoiceDate.Text.ToString
            orowRO("DateOfPurchase") = TTDDateOfPurchase.Text.ToString
            orowRO("DateOfInstall") = TTDDateOfInstall.Text.ToString
            orowRO("Qty") = TxtQty.text.ToString
            orowRO("PriceForQty") = TXTPriceForQty.Text.ToString
            orowRO("TotalPrice") = TXTTotalPrice.Text.ToString
            orowRO("DServiceProvider") = DTXTServiceProvider.Text.ToString
            orowRO("ServiceProvider") = TxtServiceProvider.text.ToString
            orowRO("GuranteePeriod") = TxtGuranteePeriod.text.ToString
            orowRO("GuranteeExpDate") = TTDGuranteeExpDate.Text.ToString
            orowRO("PolicyNo") = TxtPolicyNo.text.ToString
            orowRO("DateOfInsurance") = TTDDateOfInsurance.Text.ToString
            orowRO("DateOfexpiry") = TTDDateOfExpiry.Text.ToString
            orowRO("InsuranceCompanyValue") = TxtInsuranceCompanyValue.text.ToString
            orowRO("InsuranceValue") = TxtInsuranceValue.text.ToString
            orowRO("PremiumPaid") = TxtPremiumPaid.text.ToString
            orowRO("ProvForDepre") = TxtProvForDepre.text.ToString
            orowRO("Closuremode") = TXTClosureMode.Text.ToString
            orowRO("ClosureDate") = TTDClosureDate.Text.ToString
            ' This update is to handle the AccountLink field (CBSAccount) Old account no. only.
            orowRO("DOldAcctLink") = DTXTOldAcctLink.Text.ToString
            orowRO("OldAcctLink") = TxtOldAcctLink.text.ToString
            ' The remarks are stored as objEncoder.Encode output and turned back with
            ' objEncoder.Decode in FnRetriveFromDs; the two calls must stay paired, or the text
            ' changes on each round trip.
            orowRO("SplRmk1") = objEncoder.Encode(MULSplRmk1.Text.ToString())
            orowRO("SplRmk2") = objEncoder.Encode(MULSplRmk2.Text.ToString())


            orowRO = Nothing

            'ControlDef table


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then
                orowDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(orowDef)
            Else
            End If
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            ' Hidden-control values are saved next to the visible fields so that FnRetriveFromDs
            ' can restore both in one pass.
            orowRO("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            orowRO("URL") = HDN_URL.Value.ToString
            orowRO("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
            orowRO("DisableAll") = HDNDisableAll.Value.ToString

            orowRO = Nothing

            'Control Row Specifc table
            If (dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0) Then
                orow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(orow)
            End If

            ' ProcClearOMTaskDS receives the whole dataset only after all three tables are known
            ' to hold a row 0.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses FnAssignToDataset: it reads row 0 of TBLCONTROL and TBLCONTROLDEF back into the
    ''' same controls, using the same column names and the same order of sections.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The four status labels are set first, before any table is touched, so they are
            ' filled even if a later line throws.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim orow As DataRow
            Dim orowRO As DataRow
            Dim orowDef As DataRow

            ' An empty table gets a fresh row whose cells are all DBNull, so the reads below still
            ' have a Rows(0) to work on.
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then
                orow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(orow)
            End If
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)


            ' Each cell goes through FnChkDBNull with "String" before CStr, because a cell that
            ' was never written holds DBNull.Value, and CStr of DBNull.Value throws
            ' InvalidCastException.
            DTXTBrID.Text = CStr(FnChkDBNull(orowRO("DBrID"), "String"))
            TXTBrID.Text = CStr(FnChkDBNull(orowRO("BrID"), "String"))
            TXTTBrID.Text = CStr(FnChkDBNull(orowRO("TransferBrID"), "String"))
            HDNOprBrId.Value = CStr(FnChkDBNull(orowRO("OprBrId"), "String"))
            DTXTPrdID.Text = CStr(FnChkDBNull(orowRO("DPrdID"), "String"))
            TXTPrdID.Text = CStr(FnChkDBNull(orowRO("PrdID"), "String"))
            DTXTAccountID.Text = CStr(FnChkDBNull(orowRO("DAccountID"), "String"))
            TXTAccountID.Text = CStr(FnChkDBNull(orowRO("AccountID"), "String"))
            TXTNewAccountID.Text = CStr(FnChkDBNull(orowRO("NewAccountID"), "String"))
            TXTAssetDesc.Text = CStr(FnChkDBNull(orowRO("AssetDesc"), "String"))
            DTXTAssetSubCategory.Text = CStr(FnChkDBNull(orowRO("DAssetSubcategory"), "String"))
            TXTAssetSubCategory.Text = CStr(FnChkDBNull(orowRO("AssetSubcategory"), "String"))
            TXTHardDiskCapacity.Text = CStr(FnChkDBNull(orowRO("HardDiskCapacity"), "String"))
            TXTRamCapacity.Text = CStr(FnChkDBNull(orowRO("RamCapacity"), "String"))
            TXTSpeed.Text = CStr(FnChkDBNull(orowRO("Speed"), "String"))
            DTXTSellerCode.Text = CStr(FnChkDBNull(orowRO("DSellerCode"), "String"))
            TxtSellerCode.Text = CStr(FnChkDBNull(orowRO("SellerCode"), "String"))
            ' ClearSelection comes first so that an earlier choice does not stay selected next to
            ' the restored one.
            CBOAssetType.ClearSelection()
            ' FindByValue returns Nothing when no item carries the stored value, and setting
            ' Selected on Nothing throws NullReferenceException, which the Catch rethrows to the
            ' caller.
            CBOAssetType.Items.FindByValue(CStr(FnChkDBNull(orowRO("AssetType"), "String"))).Selected = True
            TxtInvoiceNo.text = CStr(FnChkDBNull(orowRO("InvoiceNo"), "String"))
            TTDInvoiceDate.text = CStr(FnChkDBNull(orowRO("InvoiceDate"), "String"))
            TTDDateOfPurchase.text = CStr(FnChkDBNull(orowRO("DateOfPurchase"), "String"))
            TTDDateOfInstall.text = CStr(FnChkDBNull(orowRO("DateOfInstall"), "String"))
            TxtQty.text = CStr(FnChkDBNull(orowRO("Qty"), "String"))
            TxtpriceForQty.text = CStr(FnChkDBNull(orowRO("PriceForQty"), "String"))
            TXTTotalPrice.text = CStr(FnChkDBNull(orowRO("TotalPrice"), "String"))
            DTXTServiceProvider.text = CStr(FnChkDBNull(orowRO("DServiceProvider"), "String"))
            TxtServiceProvider.text = CStr(FnChkDBNull(orowRO("ServiceProvider"), "String"))
            TxtGuranteePeriod.text = CStr(FnChkDBNull(orowRO("GuranteePeriod"), "String"))
            TTDGuranteeExpDate.text = CStr(FnChkDBNull(orowRO("GuranteeExpDate"), "String"))
            TxtPolicyNo.text = CStr(FnChkDBNull(orowRO("PolicyNo"), "String"))
            TTDDateOfInsurance.text = CStr(FnChkDBNull(orowRO("DateOfInsurance"), "String"))
            TTDDateOfExpiry.text = CStr(FnChkDBNull(orowRO("DateOfExpiry"), "String"))
            TxtInsuranceCompanyValue.text = CStr(FnChkDBNull(orowRO("InsuranceCompanyValue"), "String"))
            TxtInsuranceValue.text = CStr(FnChkDBNull(orowRO("InsuranceValue"), "String"))
            TxtPremiumPaid.text = CStr(FnChkDBNull(orowRO("PremiumPaid"), "String"))
            TXTProvForDepre.Text = CStr(FnChkDBNull(orowRO("ProvForDepre"), "String"))
            TXTProvForDepre.text = CStr(FnChkDBNull(orowRO("ProvForDepre"), "String"))
            TXTClosureMode.Text = CStr(FnChkDBNull(orowRO("ClosureMode"), "String"))
            TTDClosureDate.text = CStr(FnChkDBNull(orowRO("ClosureDate"), "String"))
            DTXTOldAcctLink.text = CStr(FnChkDBNull(orowRO("DOldAcctLink"), "String"))
            TXTOldAcctLink.Text = CStr(FnChkDBNull(orowRO("OldAcctLink"), "String"))
            ' Decode undoes the Encode that FnAssignToDataset applied, so the boxes show the text
            ' as it was typed.
            MULSplRmk1.Text = objEncoder.Decode(CStr(FnChkDBNull(orowRO("SplRmk1"), "String")))
            MULSplRmk2.Text = objEncoder.Decode(CStr(FnChkDBNull(orowRO("SplRmk2"), "String")))
            orowRO = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then
                orowDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(orowDef)
            Else
            End If
            orowDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            ' Restores the hidden controls from TBLCONTROLDEF, so their settings survive a save
            ' and reload of the dataset.
            HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(orowDef("HDU_PK_ID"), "String"))
            HDN_URL.Value = CStr(FnChkDBNull(orowDef("URL"), "String"))
            HDNDynTlBrChange.Value = CStr(FnChkDBNull(orowDef("DynTlBrChange"), "String"))
            HDNDisableAll.Value = CStr(FnChkDBNull(orowDef("DisableAll"), "String"))
            orowDef = Nothing

            'Control Row Specifc table
            If (dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0) Then
                orow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(orow)
            End If
            ' Called last, once every control has been reloaded and TBLOMTASK is known to have its
            ' row.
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
    ''' Blanks the non-key fields and the four hidden settings. The branch, product and account keys
    ''' are left for FnClearKeyCtls, so they keep their values through this call, except TXTTBrID,
    ''' which both methods clear.
    ''' </summary>
    Function FnClearCtls()

        Try

            HDNOprBrId.Value = ""
            TXTTBrID.Text = ""
            TXTAssetDesc.Text = ""
            DTXTAssetSubCategory.Text = ""
            TXTAssetSubCategory.Text = ""
            TXTHardDiskCapacity.Text = ""
            TXTRamCapacity.Text = ""
            TXTSpeed.Text = ""
            DTXTSellerCode.Text = ""
            TxtSellerCode.Text = ""
            ' Only removes the selection; the list items stay in place for the next FindByValue.
            CBoAssetType.ClearSelection()
            TxtInvoiceNo.Text = ""
            TTDInvoiceDate.Text = ""
            TTDDateOfPurchase.Text = ""
            TTDDateOfInstall.Text = ""
            TxtQty.Text = ""
            TXTPriceForQty.Text = ""
            TxtTotalPrice.text = ""
            DTXTServiceProvider.Text = ""
            TxtServiceProvider.Text = ""
            TxtGuranteePeriod.Text = ""
            TTDGuranteeExpDate.Text = ""
            TxtPolicyNo.Text = ""
            TTDDateOfInsurance.Text = ""
            TTDDateOfExpiry.Text = ""
            TxtInsuranceCompanyValue.Text = ""
            TxtInsuranceValue.Text = ""
            TxtPremiumPaid.Text = ""
            TXTProvForDepre.Text = ""
            TXTClosureMode.Text = ""
            TTDClosureDate.Text = ""
            DTXTOldAcctLink.Text = ""
            TXTOldAcctLink.Text = ""
            MULSplRmk1.text = objEncoder.Decode("")
            MULSplRmk2.text = objEncoder.Decode("")

            ' The hidden settings are cleared along with the fields, so a later FnAssignToDataset
            ' stores empty strings for them.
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
    ''' Clears the key fields: branch, transfer branch, product, account and new account number,
    ''' including the DTXT companions of product and account.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            TXTBrID.Text = ""
            TXTTBrID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAccountID.Text = ""
            TXTAccountID.Text = ""
            TXTNewAccountID.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to TXTAssetSubCategory in both branches of IsChildPage. It is set only while that
    ''' box is enabled, so when the box is disabled no SetFocus call is made.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try

            If IsChildPage Then
                If (TXTAssetSubCategory.Enabled = True) Then
                    SetFocus("TXTAssetSubCategory")
                End If
            Else
                If (TXTAssetSubCategory.Enabled = True) Then
                    SetFocus("TXTAssetSubCategory")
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
End Class
