' Moves one pay-bill record between the page's controls and the shared DataSet dsFlds, which holds
' three single-row tables: TBLCONTROL for the employee, month and amount fields, TBLCONTROLDEF for
' hidden-field values, and TBLOMTASK for control-state columns. FnInitDataset must build dsFlds
' first, because the other methods look up those three tables by name. FnAssignToDataset copies
' control values into row 0 of each table and then passes dsFlds to ProcClearOMTaskDS.
' FnRetriveFromDs does the reverse, writing row 0 back into the controls, and then passes dsFlds
' to FnGetOMTaskGroup. A field added to the record needs matching changes in all three methods.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTsweb
Imports System.Web.SessionState.HttpSessionState
Imports Microsoft.VisualBasic

#End Region
Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds a new dsFlds named DETAIL with three tables, each holding exactly one row, so that
    ''' later code can always address Rows(0). The function has no As clause and no Return, so it
    ''' returns Nothing.
    ''' </summary>
    Function FnInitDataset()

        Try
            ' Any earlier dsFlds is replaced, so every value held in it up to now is dropped.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            Dim dr As DataRow
            ' The row is added before its table has any columns. Each column added after this
            ' gives the existing row its default value, DBNull, so a fresh row starts out entirely
            ' DBNull.
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            ' These column names are the keys that FnAssignToDataset and FnRetriveFromDs pass to
            ' Item. If a name there does not match one added here exactly, Item throws when it
            ' runs.
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("DBranchID", Type.GetType("System.String"))
                .Add("BranchID", Type.GetType("System.String"))
                .Add("DEmpNo", Type.GetType("System.String"))
                .Add("EmpNo", Type.GetType("System.String"))
                .Add("Year", Type.GetType("System.String"))
                .Add("Month", Type.GetType("System.String"))
                .Add("Desig", Type.GetType("System.String"))
                ' Amount fields use Double columns, while identifiers, year, month, designation,
                ' GL text and remarks use String columns. FnRetriveFromDs passes the matching type
                ' name to FnChkDBNull for each one.
                .Add("Basic", Type.GetType("System.Double"))
                .Add("SpPay", Type.GetType("System.Double"))
                .Add("HRA", Type.GetType("System.Double"))
                .Add("DA", Type.GetType("System.Double"))
                .Add("AdhocInt", Type.GetType("System.Double"))
                .Add("CCA", Type.GetType("System.Double"))
                .Add("SplAllow", Type.GetType("System.Double"))
                .Add("ConveyAllow", Type.GetType("System.Double"))
                .Add("CashAllow", Type.GetType("System.Double"))
                .Add("WashAllow", Type.GetType("System.Double"))
                .Add("DeputAllow", Type.GetType("System.Double"))
                .Add("HillAllow", Type.GetType("System.Double"))
                .Add("GradPay", Type.GetType("System.Double"))
                .Add("NewsAllow", Type.GetType("System.Double"))
                .Add("TotEar", Type.GetType("System.Double"))
                .Add("Pf", Type.GetType("System.Double"))
                .Add("GrpIns", Type.GetType("System.Double"))
                .Add("RecDep", Type.GetType("System.Double"))
                .Add("VolPF", Type.GetType("System.Double"))
                .Add("LIC", Type.GetType("System.Double"))
                .Add("IncTax", Type.GetType("System.Double"))
                .Add("ProfTAX", Type.GetType("System.Double"))
                .Add("FestAdv", Type.GetType("System.Double"))
                .Add("SSLPrin", Type.GetType("System.Double"))
                .Add("SSLInt", Type.GetType("System.Double"))
                .Add("SSLPrin2", Type.GetType("System.Double"))
                .Add("SSLInt2", Type.GetType("System.Double"))
                .Add("HBA1", Type.GetType("System.Double"))
                .Add("HBA2", Type.GetType("System.Double"))
                .Add("HBA3", Type.GetType("System.Double"))
                .Add("HBA4", Type.GetType("System.Double"))
                .Add("HBAInt", Type.GetType("System.Double"))
                .Add("RHFL", Type.GetType("System.Double"))
                .Add("VechAdv", Type.GetType("System.Double"))
                .Add("ScrInt", Type.GetType("System.Double"))
                .Add("CompLoan", Type.GetType("System.Double"))
                .Add("CompLoanInt", Type.GetType("System.Double"))
                .Add("Quarters", Type.GetType("System.Double"))
                .Add("OtherRec", Type.GetType("System.Double"))
                ' Each GLother text column sits next to its OtherRec amount, in four pairs:
                ' OtherRec with GLother1, then OtherRec2 to OtherRec4 with GLother2 to GLother4.
                .Add("GLother1", Type.GetType("System.String"))
                .Add("OtherRec2", Type.GetType("System.Double"))
                .Add("GLother2", Type.GetType("System.String"))
                .Add("OtherRec3", Type.GetType("System.Double"))
                .Add("GLother3", Type.GetType("System.String"))
                .Add("OtherRec4", Type.GetType("System.Double"))
                .Add("GLother4", Type.GetType("System.String"))
                .Add("TotDedu", Type.GetType("System.Double"))
                .Add("NetPay", Type.GetType("System.Double"))
                .Add("CarAdv", Type.GetType("System.Double"))
                .Add("CarInt", Type.GetType("System.Double"))
                .Add("HORmrk", Type.GetType("System.String"))
                .Add("BRRmrk", Type.GetType("System.String"))
            End With

            ' Holds copies of the page's hidden fields, so that they travel inside dsFlds together
            ' with the record itself.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' Only the columns and one blank row are created here. The values in this table are
            ' handled by ProcClearOMTaskDS and FnGetOMTaskGroup, not by this file.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch ex As Exception
            ' Rethrows the original exception unchanged. If the failure happens partway through,
            ' dsFlds can be left with only some of its tables, and later lookups by table name
            ' will then fail.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies every field control into row 0 of TBLCONTROL and every hidden field into row 0 of
    ''' TBLCONTROLDEF. It overwrites the values already there instead of adding rows, so each table
    ''' keeps a single row.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ' Guards against a table whose rows were removed. With a count of 0 a blank row is
            ' added so Rows(0) exists; with a count of 1 the existing row is reused and
            ' overwritten in place.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drControl As DataRow
                drControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            ' Each assignment goes into the column of the same name, and the column type set in
            ' FnInitDataset determines what the cell holds.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                .Item("BranchID") = TXTBranchID.Text.ToString
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("Year") = TXTYear.Text.ToString
                ' Stores the Value of the selected month item, not its display text.
                ' FnRetriveFromDs looks the month up again with FindByValue, so the two must agree
                ' on what is stored.
                .Item("Month") = CBOMonth.SelectedItem.Value.ToString
                .Item("Desig") = TXTDesig.Text.ToString
                ' Amount controls are read through NumericValue rather than Text, which fits the
                ' Double columns they fill. Plain text boxes further down are read through Text.
                .Item("Basic") = TTCBasic.NumericValue
                .Item("SpPay") = TTCSpPay.NumericValue
                .Item("HRA") = TTCHRA.NumericValue
                .Item("DA") = TTCDA.NumericValue
                .Item("AdhocInt") = TTCAdhocInt.NumericValue
                .Item("CCA") = TTCCCA.NumericValue
                .Item("SplAllow") = TTCSplAllow.NumericValue
                .Item("ConveyAllow") = TTCConveyAllow.NumericValue
                .Item("CashAllow") = TTCCashAllow.NumericValue
                .Item("WashAllow") = TTCWashAllow.NumericValue
                .Item("DeputAllow") = TTCDeputAllow.NumericValue
                .Item("HillAllow") = TTCHillAllow.NumericValue
                .Item("GradPay") = TTCGradPay.NumericValue
                .Item("NewsAllow") = TTCNewsAllow.NumericValue
                .Item("TotEar") = TTCTotEar.NumericValue
                .Item("Pf") = TTCPf.NumericValue
                .Item("GrpIns") = TTCGrpIns.NumericValue
                .Item("RecDep") = TTCRecDep.NumericValue
                .Item("VolPF") = TTCVolPF.NumericValue
                .Item("LIC") = TTCLIC.NumericValue
                .Item("IncTax") = TTCIncTax.NumericValue
                .Item("ProfTAX") = TTCProfTAX.NumericValue
                .Item("FestAdv") = TTCFestAdv.NumericValue
                .Item("SSLPrin") = TTCSSLPrin.NumericValue
                .Item("SSLInt") = TTCSSLInt.NumericValue
                .Item("SSLPrin2") = TTCSSLPrin2.NumericValue
                .Item("SSLInt2") = TTCSSLInt2.NumericValue
                .Item("HBA1") = TTCHBA1.NumericValue
                .Item("HBA2") = TTCHBA2.NumericValue
                .Item("HBA3") = TTCHBA3.NumericValue
                .Item("HBA4") = TTCHBA4.NumericValue
                .Item("HBAInt") = TTCHBAInt.NumericValue
                .Item("RHFL") = TTCRHFL.NumericValue
                .Item("VechAdv") = TTCVechAdv.NumericValue
                .Item("ScrInt") = TTCScrInt.NumericValue
                .Item("CompLoan") = TTCCompLoan.NumericValue
                .Item("CompLoanInt") = TTCCompLoanInt.NumericValue
                .Item("Quarters") = TTCQuarters.NumericValue
                .Item("OtherRec") = TTCOtherRec.NumericValue
                .Item("GLother1") = TXTGLother1.Text.ToString
                .Item("OtherRec2") = TTCOtherRec2.NumericValue
                .Item("GLother2") = TXTGLother2.Text.ToString
                .Item("OtherRec3") = TTCOtherRec3.NumericValue
                .Item("GLother3") = TXTGLother3.Text.ToString
                .Item("OtherRec4") = TTCOtherRec4.NumericValue
                .Item("GLother4") = TXTGLother4.Text.ToString
                .Item("TotDedu") = TTCTotDedu.NumericValue
                .Item("NetPay") = TTCNetPay.NumericValue
                .Item("CarAdv") = TTCCarAdv.NumericValue
                .Item("CarInt") = TTCCarInt.NumericValue
                .Item("HORmrk") = TXTHORmrk.Text.ToString
                .Item("BRRmrk") = TXTBRRmrk.Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drControlDef As DataRow
                drControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The hidden-field values are saved alongside the record so that FnRetriveFromDs
                ' can put them back later.
                .Item("HDU_PK_ID") = Me.HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = Me.HDN_URL.Value.ToString
                .Item("DynTlBrChange") = Me.HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = Me.HDNDisableAll.Value.ToString
            End With

            ' Makes sure TBLOMTASK has its row before ProcClearOMTaskDS receives the dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drTaskGroupHidden As DataRow
                drTaskGroupHidden = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTaskGroupHidden)
            End If

            ' Runs only after all three tables hold a row.
            ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the page controls from row 0 of each table in dsFlds. Any table found empty first gets
    ''' a blank row, so the controls it feeds are set from DBNull cells.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The four status labels take their text from FnRtnColValue by key name. They do not
            ' read TBLCONTROL, so they are set before the table checks.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            ' Same empty-table guard as in FnAssignToDataset. It lets the With block below read
            ' Rows(0) even after the table's rows have been cleared.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drControl As DataRow
                drControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                TXTBranchID.Text = FnChkDBNull(.Item("BranchID"), "String")
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                TXTYear.Text = FnChkDBNull(.Item("Year"), "String")
                ' Deselects every item first, so that at most the stored month is selected
                ' afterwards. Without this, a month selected earlier could stay selected alongside
                ' the stored one.
                CBOMonth.ClearSelection()
                ' The stored month must equal the value of an item in CBOMonth. When it does not,
                ' for example a blank row, FindByValue returns Nothing and no month is
                ' selected.
                Dim liMonth As ListItem = CBOMonth.Items.FindByValue(FnChkDBNull(.Item("Month"), "String"))
                If Not liMonth Is Nothing Then liMonth.Selected = True
                TXTDesig.Text = FnChkDBNull(.Item("Desig"), "String")
                ' Double cells go through FnChkDBNull with "Double" and String cells with
                ' "String". In every case the result is assigned to a Text property.
                TTCBasic.Text = FnChkDBNull(.Item("Basic"), "Double")
                TTCSpPay.Text = FnChkDBNull(.Item("SpPay"), "Double")
                TTCHRA.Text = FnChkDBNull(.Item("HRA"), "Double")
                TTCDA.Text = FnChkDBNull(.Item("DA"), "Double")
                TTCAdhocInt.Text = FnChkDBNull(.Item("AdhocInt"), "Double")
                TTCCCA.Text = FnChkDBNull(.Item("CCA"), "Double")
                TTCSplAllow.Text = FnChkDBNull(.Item("SplAllow"), "Double")
                TTCConveyAllow.Text = FnChkDBNull(.Item("ConveyAllow"), "Double")
                TTCCashAllow.Text = FnChkDBNull(.Item("CashAllow"), "Double")
                TTCWashAllow.Text = FnChkDBNull(.Item("WashAllow"), "Double")
                TTCDeputAllow.Text = FnChkDBNull(.Item("DeputAllow"), "Double")
                TTCHillAllow.Text = FnChkDBNull(.Item("HillAllow"), "Double")
                TTCGradPay.Text = FnChkDBNull(.Item("GradPay"), "Double")
                TTCNewsAllow.Text = FnChkDBNull(.Item("NewsAllow"), "Double")
                TTCTotEar.Text = FnChkDBNull(.Item("TotEar"), "Double")
                TTCPf.Text = FnChkDBNull(.Item("Pf"), "Double")
                TTCGrpIns.Text = FnChkDBNull(.Item("GrpIns"), "Double")
                TTCRecDep.Text = FnChkDBNull(.Item("RecDep"), "Double")
                TTCVolPF.Text = FnChkDBNull(.Item("VolPF"), "Double")
                TTCLIC.Text = FnChkDBNull(.Item("LIC"), "Double")
                TTCIncTax.Text = FnChkDBNull(.Item("IncTax"), "Double")
                TTCProfTAX.Text = FnChkDBNull(.Item("ProfTAX"), "Double")
                TTCFestAdv.Text = FnChkDBNull(.Item("FestAdv"), "Double")
                TTCSSLPrin.Text = FnChkDBNull(.Item("SSLPrin"), "Double")
                TTCSSLInt.Text = FnChkDBNull(.Item("SSLInt"), "Double")
                TTCSSLPrin2.Text = FnChkDBNull(.Item("SSLPrin2"), "Double")
                TTCSSLInt2.Text = FnChkDBNull(.Item("SSLInt2"), "Double")
                TTCHBA1.Text = FnChkDBNull(.Item("HBA1"), "Double")
                TTCHBA2.Text = FnChkDBNull(.Item("HBA2"), "Double")
                TTCHBA3.Text = FnChkDBNull(.Item("HBA3"), "Double")
                TTCHBA4.Text = FnChkDBNull(.Item("HBA4"), "Double")
                TTCHBAInt.Text = FnChkDBNull(.Item("HBAInt"), "Double")
                TTCRHFL.Text = FnChkDBNull(.Item("RHFL"), "Double")
                TTCVechAdv.Text = FnChkDBNull(.Item("VechAdv"), "Double")
                TTCScrInt.Text = FnChkDBNull(.Item("ScrInt"), "Double")
                TTCCompLoan.Text = FnChkDBNull(.Item("CompLoan"), "Double")
                TTCCompLoanInt.Text = FnChkDBNull(.Item("CompLoanInt"), "Double")
                TTCQuarters.Text = FnChkDBNull(.Item("Quarters"), "Double")
                TTCOtherRec.Text = FnChkDBNull(.Item("OtherRec"), "Double")
                TXTGLother1.Text = FnChkDBNull(.Item("GLother1"), "String")
                TTCOtherRec2.Text = FnChkDBNull(.Item("OtherRec2"), "Double")
                TXTGLother2.Text = FnChkDBNull(.Item("GLother2"), "String")
                TTCOtherRec3.Text = FnChkDBNull(.Item("OtherRec3"), "Double")
                TXTGLother3.Text = FnChkDBNull(.Item("GLother3"), "String")
                TTCOtherRec4.Text = FnChkDBNull(.Item("OtherRec4"), "Double")
                TXTGLother4.Text = FnChkDBNull(.Item("GLother4"), "String")
                TTCTotDedu.Text = FnChkDBNull(.Item("TotDedu"), "Double")
                TTCNetPay.Text = FnChkDBNull(.Item("NetPay"), "Double")
                TTCCarAdv.Text = FnChkDBNull(.Item("CarAdv"), "Double")
                TTCCarInt.Text = FnChkDBNull(.Item("CarInt"), "Double")
                TXTHORmrk.Text = FnChkDBNull(.Item("HORmrk"), "String")
                TXTBRRmrk.Text = FnChkDBNull(.Item("BRRmrk"), "String")
            End With

            ' Ensures TBLCONTROLDEF has a row before the hidden fields are read back from it.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drControlDef As DataRow
                drControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Restores the hidden fields from the values that FnAssignToDataset saved.
                Me.HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                Me.HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                Me.HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                Me.HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            ' Ensures TBLOMTASK has a row before FnGetOMTaskGroup receives the dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drTaskGroupHidden As DataRow
                drTaskGroupHidden = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTaskGroupHidden)
            End If

            ' Called last, after all the field and hidden-field controls have been set from
            ' dsFlds.
            FnGetOMTaskGroup(dsFlds)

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

End Class
