' Keeps one record's form values in an in-memory DataSet held in the page's dsFlds field, and
' copies them between that DataSet and the page's text boxes, month list and hidden fields.
' FnInitDataset builds three tables, each with a single row: one for the visible fields, one for
' four hidden-field values, and one for per-control flags. FnAssignToDataset copies controls into
' row 0 of each table and FnRetriveFromDs copies row 0 back into the controls. Both look tables up
' by name, so FnInitDataset must have run on dsFlds first, and the column names must match across
' all three methods. These Functions declare no return type and have no Return, so callers get
' Nothing; their effect is on dsFlds and the controls.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Data
Imports System.Web
Imports System.Math
Imports System


Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Builds a new DataSet into dsFlds on every call, replacing whatever dsFlds held before, so
    ''' any values already in it are lost.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim O_DR As DataRow
            Dim O_DCC As DataColumnCollection

            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            ' The row is added before any column exists, and columns added later give an existing
            ' row their default value, DBNull, so a fresh row reads DBNull in every column until
            ' FnAssignToDataset fills it.
            O_DR = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(O_DR)
            O_DCC = dsFlds.Tables("TBLCONTROL").Columns
            With O_DCC
                ' The branch, employee, year, month and designation fields are kept as strings;
                ' Month holds the Value of the selected list item, not its display text.
                .Add("DBranchID", Type.GetType("System.String"))
                .Add("BranchID", Type.GetType("System.String"))
                .Add("DEmpNo", Type.GetType("System.String"))
                .Add("EmpNo", Type.GetType("System.String"))
                .Add("Year", Type.GetType("System.String"))
                .Add("Month", Type.GetType("System.String"))
                .Add("Desig", Type.GetType("System.String"))
                ' From here on every column is Double, and FnAssignToDataset writes each one from
                ' the NumericValue of the matching TTC control. A DataRow converts an assigned
                ' value to the column type and raises an exception if it cannot.
                .Add("TotEar", Type.GetType("System.Double"))
                .Add("Basic", Type.GetType("System.Double"))
                .Add("SpPay", Type.GetType("System.Double"))
                .Add("HRA", Type.GetType("System.Double"))
                .Add("DA", Type.GetType("System.Double"))
                .Add("SplAllow", Type.GetType("System.Double"))
                .Add("CCA", Type.GetType("System.Double"))
                .Add("ConveyAllow", Type.GetType("System.Double"))
                .Add("CashAllow", Type.GetType("System.Double"))
                .Add("WashAllow", Type.GetType("System.Double"))
                .Add("DeputAllow", Type.GetType("System.Double"))
                .Add("HillAllow", Type.GetType("System.Double"))
                .Add("GradPay", Type.GetType("System.Double"))
                .Add("TotDedu", Type.GetType("System.Double"))
                .Add("NetPay", Type.GetType("System.Double"))
                .Add("FestAdv", Type.GetType("System.Double"))
                .Add("LIC", Type.GetType("System.Double"))
                .Add("GrpIns", Type.GetType("System.Double"))
                .Add("RecDep", Type.GetType("System.Double"))
                .Add("Pf", Type.GetType("System.Double"))
                .Add("VolPF", Type.GetType("System.Double"))
                .Add("SSLPrin", Type.GetType("System.Double"))
                .Add("SSLInt", Type.GetType("System.Double"))
                .Add("SSLPrin2", Type.GetType("System.Double"))
                .Add("SSLInt2", Type.GetType("System.Double"))
                .Add("HBA1", Type.GetType("System.Double"))
                .Add("HBA2", Type.GetType("System.Double"))
                .Add("HBA3", Type.GetType("System.Double"))
                .Add("HBA4", Type.GetType("System.Double"))
                .Add("HBAInt", Type.GetType("System.Double"))
                .Add("VechAdv", Type.GetType("System.Double"))
                .Add("ScrInt", Type.GetType("System.Double"))
                .Add("Quarters", Type.GetType("System.Double"))
                .Add("IncTax", Type.GetType("System.Double"))
                .Add("OtherRec", Type.GetType("System.Double"))
                .Add("CompLoan", Type.GetType("System.Double"))
                .Add("AdhocInt", Type.GetType("System.Double"))
                .Add("NewsAllow", Type.GetType("System.Double"))
                .Add("ProfTAX", Type.GetType("System.Double"))
            End With
            O_DCC = Nothing

            ' Holds the four hidden-field values as strings so they go through the same save and
            ' restore path as the visible fields.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            O_DR = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(O_DR)
            O_DCC = dsFlds.Tables("TBLCONTROLDEF").Columns
            With O_DCC
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            O_DCC = Nothing

            ' The per-control flag columns are never read or written by name in this file. The row
            ' is only ensured here, and dsFlds is then passed to ProcClearOMTaskDS or
            ' FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            O_DR = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(O_DR)
            O_DCC = dsFlds.Tables("TBLOMTASK").Columns
            With O_DCC
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
            O_DCC = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of each table, creating that row first if the
    ''' table has none. If dsFlds lacks a table, Tables("name") returns Nothing and the .Rows access
    ''' raises an exception, so FnInitDataset must have run first.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim O_DR_Det0, O_DR_Det1, O_DR_Det3, O_DR_Det4, O_DR_Det5 As DataRow

            ' Guards the Rows(0) access below. For example, if rows were cleared, the count is 0,
            ' a blank row is added, and then that row is filled. If the count is 1 or more, the
            ' existing first row is overwritten in place and later rows are left alone.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                O_DR_Det0 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(O_DR_Det0)
            End If
            O_DR_Det4 = dsFlds.Tables("TBLCONTROL").Rows(0)
            With O_DR_Det4
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                .Item("BranchID") = TXTBranchID.Text.ToString
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("Year") = TXTYear.Text.ToString
                ' Reads the Value of the selected month item, so CBOMonth needs a selected item
                ' when this runs.
                .Item("Month") = CBOMonth.SelectedItem.Value.ToString
                .Item("Desig") = TXTDesig.Text.ToString
                ' The Double columns start here, and each takes the matching control's
                ' NumericValue, in the same column order as in FnInitDataset.
                .Item("TotEar") = TTCTotEar.NumericValue
                .Item("Basic") = TTCBasic.NumericValue
                .Item("SpPay") = TTCSpPay.NumericValue
                .Item("HRA") = TTCHRA.NumericValue
                .Item("DA") = TTCDA.NumericValue
                .Item("SplAllow") = TTCSplAllow.NumericValue
                .Item("CCA") = TTCCCA.NumericValue
                .Item("ConveyAllow") = TTCConveyAllow.NumericValue
                .Item("CashAllow") = TTCCashAllow.NumericValue
                .Item("WashAllow") = TTCWashAllow.NumericValue
                .Item("DeputAllow") = TTCDeputAllow.NumericValue
                .Item("HillAllow") = TTCHillAllow.NumericValue
                .Item("GradPay") = TTCGradPay.NumericValue
                .Item("TotDedu") = TTCTotDedu.NumericValue
                .Item("NetPay") = TTCNetPay.NumericValue
                .Item("FestAdv") = TTCFestAdv.NumericValue
                .Item("LIC") = TTCLIC.NumericValue
                .Item("GrpIns") = TTCGrpIns.NumericValue
                .Item("RecDep") = TTCRecDep.NumericValue
                .Item("Pf") = TTCPf.NumericValue
                .Item("VolPF") = TTCVolPF.NumericValue
                .Item("SSLPrin") = TTCSSLPrin.NumericValue
                .Item("SSLInt") = TTCSSLInt.NumericValue
                .Item("SSLPrin2") = TTCSSLPrin2.NumericValue
                .Item("SSLInt2") = TTCSSLInt2.NumericValue
                .Item("HBA1") = TTCHBA1.NumericValue
                .Item("HBA2") = TTCHBA2.NumericValue
                .Item("HBA3") = TTCHBA3.NumericValue
                .Item("HBA4") = TTCHBA4.NumericValue
                .Item("HBAInt") = TTCHBAInt.NumericValue
                .Item("VechAdv") = TTCVechAdv.NumericValue
                .Item("ScrInt") = TTCScrInt.NumericValue
                .Item("Quarters") = TTCQuarters.NumericValue
                .Item("IncTax") = TTCIncTax.NumericValue
                .Item("OtherRec") = TTCOtherRec.NumericValue
                .Item("CompLoan") = TTCCompLoan.NumericValue
                .Item("AdhocInt") = TTCAdhocInt.NumericValue
                .Item("NewsAllow") = TTCNewsAllow.NumericValue
                .Item("ProfTAX") = TTCProfTAX.NumericValue
            End With
            O_DR_Det4 = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                O_DR_Det3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(O_DR_Det3)
            End If
            ' The hidden fields are saved the same way as the visible ones: they are copied as
            ' strings into row 0 of TBLCONTROLDEF.
            O_DR_Det5 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With O_DR_Det5
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            O_DR_Det5 = Nothing

            ' TBLOMTASK must have a row before ProcClearOMTaskDS receives dsFlds, which is why
            ' this check comes before that call.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                O_DR_Det1 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(O_DR_Det1)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse of FnAssignToDataset: it fills the controls from row 0 of each table. It
    ''' first sets four status elements from FnRtnColValue keys, then handles the tables in the same
    ''' order as the save path.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' These four assignments come before any table lookup, so they are already applied
            ' even if a later step throws.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim O_DR_Det0, O_DR_Det1, O_DR_Det3, O_DR_Det4, O_DR_Det5 As DataRow

            ' If the table has no row, a blank one is added, and every column then reads DBNull.
            ' Each control then receives whatever FnChkDBNull returns for DBNull with that type
            ' name.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                O_DR_Det0 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(O_DR_Det0)
            End If
            O_DR_Det4 = dsFlds.Tables("TBLCONTROL").Rows(0)
            With O_DR_Det4
                ' Each value goes through FnChkDBNull with a type name that matches the column's
                ' type ("String" here, "Double" for the amounts), and the result is converted to
                ' String for the control.
                DTXTBranchID.Text = CType(FnChkDBNull(.Item("DBranchID"), "String"), String)
                TXTBranchID.Text = CType(FnChkDBNull(.Item("BranchID"), "String"), String)
                DTXTEmpNo.Text = CType(FnChkDBNull(.Item("DEmpNo"), "String"), String)
                TXTEmpNo.Text = CType(FnChkDBNull(.Item("EmpNo"), "String"), String)
                TXTYear.Text = CType(FnChkDBNull(.Item("Year"), "String"), String)
                ' Clears the selection first so that only the matched month ends up selected.
                ' Without this, the previously selected item could stay selected alongside the new
                ' one.
                CBOMonth.ClearSelection()
                ' FindByValue returns Nothing when the stored month is not one of the list
                ' values, and no month is selected.
                Dim liMonth As ListItem = CBOMonth.Items.FindByValue(CType(FnChkDBNull(.Item("Month"), "String"), String))
                If Not liMonth Is Nothing Then liMonth.Selected = True
                TXTDesig.Text = CType(FnChkDBNull(.Item("Desig"), "String"), String)
                ' For the Double columns, CType turns the checked value into its string form for
                ' the text box. For example, a stored 1500.5 is shown as "1500.5".
                TTCTotEar.Text = CType(FnChkDBNull(.Item("TotEar"), "Double"), String)
                TTCBasic.Text = CType(FnChkDBNull(.Item("Basic"), "Double"), String)
                TTCSpPay.Text = CType(FnChkDBNull(.Item("SpPay"), "Double"), String)
                TTCHRA.Text = CType(FnChkDBNull(.Item("HRA"), "Double"), String)
                TTCDA.Text = CType(FnChkDBNull(.Item("DA"), "Double"), String)
                TTCSplAllow.Text = CType(FnChkDBNull(.Item("SplAllow"), "Double"), String)
                TTCCCA.Text = CType(FnChkDBNull(.Item("CCA"), "Double"), String)
                TTCConveyAllow.Text = CType(FnChkDBNull(.Item("ConveyAllow"), "Double"), String)
                TTCCashAllow.Text = CType(FnChkDBNull(.Item("CashAllow"), "Double"), String)
                TTCWashAllow.Text = CType(FnChkDBNull(.Item("WashAllow"), "Double"), String)
                TTCDeputAllow.Text = CType(FnChkDBNull(.Item("DeputAllow"), "Double"), String)
                TTCHillAllow.Text = CType(FnChkDBNull(.Item("HillAllow"), "Double"), String)
                ' The key "Gradpay" still finds the "GradPay" column, because DataColumnCollection
                ' name lookup falls back to a case-insensitive match when no column matches
                ' exactly. Adding another column whose name differs only in case would break that
                ' match.
                TTCGradPay.Text = CType(FnChkDBNull(.Item("Gradpay"), "Double"), String)
                TTCTotDedu.Text = CType(FnChkDBNull(.Item("TotDedu"), "Double"), String)
                TTCNetPay.Text = CType(FnChkDBNull(.Item("NetPay"), "Double"), String)
                TTCFestAdv.Text = CType(FnChkDBNull(.Item("FestAdv"), "Double"), String)
                TTCLIC.Text = CType(FnChkDBNull(.Item("LIC"), "Double"), String)
                TTCGrpIns.Text = CType(FnChkDBNull(.Item("GrpIns"), "Double"), String)
                TTCRecDep.Text = CType(FnChkDBNull(.Item("RecDep"), "Double"), String)
                TTCPf.Text = CType(FnChkDBNull(.Item("Pf"), "Double"), String)
                TTCVolPF.Text = CType(FnChkDBNull(.Item("VolPF"), "Double"), String)
                TTCSSLPrin.Text = CType(FnChkDBNull(.Item("SSLPrin"), "Double"), String)
                TTCSSLInt.Text = CType(FnChkDBNull(.Item("SSLInt"), "Double"), String)
                TTCSSLPrin2.Text = CType(FnChkDBNull(.Item("SSLPrin2"), "Double"), String)
                TTCSSLInt2.Text = CType(FnChkDBNull(.Item("SSLInt2"), "Double"), String)
                TTCHBA1.Text = CType(FnChkDBNull(.Item("HBA1"), "Double"), String)
                TTCHBA2.Text = CType(FnChkDBNull(.Item("HBA2"), "Double"), String)
                TTCHBA3.Text = CType(FnChkDBNull(.Item("HBA3"), "Double"), String)
                TTCHBA4.Text = CType(FnChkDBNull(.Item("HBA4"), "Double"), String)
                TTCHBAInt.Text = CType(FnChkDBNull(.Item("HBAInt"), "Double"), String)
                TTCVechAdv.Text = CType(FnChkDBNull(.Item("VechAdv"), "Double"), String)
                TTCScrInt.Text = CType(FnChkDBNull(.Item("ScrInt"), "Double"), String)
                TTCQuarters.Text = CType(FnChkDBNull(.Item("Quarters"), "Double"), String)
                TTCIncTax.Text = CType(FnChkDBNull(.Item("IncTax"), "Double"), String)
                TTCOtherRec.Text = CType(FnChkDBNull(.Item("OtherRec"), "Double"), String)
                TTCCompLoan.Text = CType(FnChkDBNull(.Item("CompLoan"), "Double"), String)
                TTCAdhocInt.Text = CType(FnChkDBNull(.Item("AdhocInt"), "Double"), String)
                TTCNewsAllow.Text = CType(FnChkDBNull(.Item("NewsAllow"), "Double"), String)
                TTCProfTAX.Text = CType(FnChkDBNull(.Item("ProfTAX"), "Double"), String)
            End With
            O_DR_Det4 = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                O_DR_Det3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(O_DR_Det3)
            End If
            O_DR_Det5 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With O_DR_Det5
                ' Restores the hidden fields that FnAssignToDataset saved, so their values come
                ' back with the rest of the record.
                HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                HdnDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
                HDNDisableAll.Value = CType(FnChkDBNull(.Item("DisableAll"), "String"), String)
            End With
            O_DR_Det5 = Nothing

            ' This ensures TBLOMTASK has a row before FnGetOMTaskGroup receives dsFlds, the same
            ' way the save path does before ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                O_DR_Det1 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(O_DR_Det1)
            End If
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
    ''' Blanks every TTC amount box and the four hidden fields. The branch, employee, year, month
    ''' and designation controls keep their values, and dsFlds is not touched, so a later
    ''' FnRetriveFromDs brings back the cleared values.
    ''' </summary>
    Function FnClearCtls()
        Try
            ' Setting Text, rather than any numeric property, empties each TTC box. A later
            ' FnAssignToDataset then stores whatever NumericValue these empty boxes report.
            TTCGradPay.Text = ""
            TTCTotEar.Text = ""
            TTCBasic.Text = ""
            TTCSpPay.Text = ""
            TTCHRA.Text = ""
            TTCDA.Text = ""
            TTCSplAllow.Text = ""
            TTCCCA.Text = ""
            TTCConveyAllow.Text = ""
            TTCCashAllow.Text = ""
            TTCWashAllow.Text = ""
            TTCDeputAllow.Text = ""
            TTCHillAllow.Text = ""
            TTCTotDedu.Text = ""
            TTCNetPay.Text = ""
            TTCFestAdv.Text = ""
            TTCLIC.Text = ""
            TTCGrpIns.Text = ""
            TTCRecDep.Text = ""
            TTCPf.Text = ""
            TTCVolPF.Text = ""
            TTCSSLPrin.Text = ""
            TTCSSLInt.Text = ""
            TTCSSLPrin2.Text = ""
            TTCSSLInt2.Text = ""
            TTCHBA1.Text = ""
            TTCHBA2.Text = ""
            TTCHBA3.Text = ""
            TTCHBA4.Text = ""
            TTCHBAInt.Text = ""
            TTCVechAdv.Text = ""
            TTCScrInt.Text = ""
            TTCQuarters.Text = ""
            TTCIncTax.Text = ""
            TTCOtherRec.Text = ""
            TTCCompLoan.Text = ""
            TTCAdhocInt.Text = ""
            TTCNewsAllow.Text = ""
            TTCProfTAX.Text = ""

            ' Once these are blank, the next FnAssignToDataset saves empty strings into
            ' TBLCONTROLDEF in place of the previous hidden values.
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

    Function FnClearKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Whichever way IsChildPage is set, focus goes to TTCTotEar, and only when that control is
    ''' enabled; otherwise no focus call is made and focus stays where the browser puts it.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If TTCTotEar.Enabled = True Then
                    SetFocus("TTCTotEar")
                End If
            Else
                If TTCTotEar.Enabled = True Then
                    SetFocus("TTCTotEar")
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
