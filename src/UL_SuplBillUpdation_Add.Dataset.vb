' Keeps a three-table DataSet in the page's dsFlds field as the go-between for the page's form
' controls and the rest of the page logic. FnInitDataset builds the tables TBLCONTROL (the
' on-screen values), TBLCONTROLDEF (hidden-field values) and TBLOMTASK, each with one row.
' FnAssignToDataset copies the controls into row 0 of the first two tables. FnRetriveFromDs copies
' row 0 back into the controls. Both copy methods look tables up by name, so FnInitDataset must
' run first; otherwise dsFlds.Tables("...") yields Nothing and the next .Rows access throws.
#Region "Namespace"
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.Net.Mail
Imports system.Math
Imports System.NullReferenceException
Imports System.Web.Caching
Imports System.Web.Configuration
Imports System.DBNull
Imports System.Convert
Imports TTDataAccess
Imports TTTextLib
Imports TTDateLib
Imports TTWebControlLib
Imports OMControlLib
Imports OMToDSLib
Imports OMUserConfig
#End Region

Partial Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Replaces dsFlds with a new, empty DataSet each time it runs, so any values copied in earlier
    ''' are discarded. It declares no return type and returns nothing explicitly, so it returns
    ''' Nothing; it works only through its side effect on dsFlds.
    ''' </summary>
    Public Function FnInitDataset()
        Try

            'Create Dataset
            Dim rowFld As DataRow
            Dim colFld As DataColumnCollection
            dsFlds = New DataSet

            ' DataSetName becomes the root element name when the DataSet is written out as XML
            ' through GetXml or WriteXml.
            dsFlds.DataSetName = "DETAIL"

            'Create Control Table Structure
            dsFlds.Tables.Add("TBLCONTROL")
            ' The row is added before any columns exist. Each column added afterwards is also
            ' given to this existing row with the column's default, which is DBNull here. So after
            ' this method every field of row 0 reads as DBNull, not as zero or an empty string.
            rowFld = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(rowFld)
            With dsFlds.Tables("TBLCONTROL").Columns
                colFld = dsFlds.Tables("TBLCONTROL").Columns
                ' These column names are the keys used by FnAssignToDataset and FnRetriveFromDs.
                ' Renaming one here without changing both methods makes DataRow.Item throw
                ' ArgumentException for the missing column. Code and text fields are
                ' System.String; money fields are System.Double.
                .Add("DBranchID", Type.GetType("System.String"))
                .Add("BranchID", Type.GetType("System.String"))
                .Add("DEmpNo", Type.GetType("System.String"))
                .Add("EmpNo", Type.GetType("System.String"))
                .Add("Year", Type.GetType("System.String"))
                .Add("Month", Type.GetType("System.String"))
                .Add("Desig", Type.GetType("System.String"))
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
                ' TotEar, TotDedu and NetPay are stored columns like the rest; nothing in this
                ' file derives them from the other amounts.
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
                ' Each GLother string column follows the OtherRec amount it is paired with
                ' (OtherRec/GLother1 through OtherRec4/GLother4). Both copy methods keep the same
                ' pairing.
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

            'Create Control Definition Table Structure
            dsFlds.Tables.Add("TBLCONTROLDEF")
            ' Same pattern as above: one row first, then the columns, so all four hidden-field
            ' values start as DBNull.
            rowFld = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowFld)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                colFld = dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With


            'TblObjectModel
            dsFlds.Tables.Add("TBLOMTASK")
            ' TBLOMTASK gets one all-DBNull row. Neither copy method writes its columns directly;
            ' the whole DataSet is passed to ProcClearOMTaskDS or FnGetOMTaskGroup instead.
            rowFld = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(rowFld)
            With dsFlds.Tables("TBLOMTASK").Columns
                colFld = dsFlds.Tables("TBLOMTASK").Columns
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
    ''' <summary>
    ''' Copies the current form state into dsFlds, always into row 0 of each table. Any further rows
    ''' that may exist are left untouched. Like the other functions here it returns Nothing.
    ''' </summary>
    Public Function FnAssignToDataset()
        Dim rowCTL As DataRow
        Dim rowCTLDEF As DataRow
        Dim rowLCTL As DataRow
        Try
            'Control datas
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                rowCTL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowCTL)
            End If
            rowCTL = dsFlds.Tables("TBLCONTROL").Rows(0)
            ' The DTXT controls are read directly through .Text. The TXT controls are cast to
            ' TextBox first, and that cast throws InvalidCastException if the control is not a
            ' TextBox.
            rowCTL.Item("DBranchID") = DTXTBranchID.Text.ToString()
            rowCTL.Item("BranchID") = CType(TXTBranchID, TextBox).Text.ToString()
            rowCTL.Item("DEmpNo") = DTXTEmpNo.Text.ToString()
            rowCTL.Item("EmpNo") = CType(TXTEmpNo, TextBox).Text.ToString()
            rowCTL.Item("Year") = CType(TXTYear, TextBox).Text.ToString()
            ' If no item in CBOMonth is selected, SelectedItem is Nothing and .Value throws. The
            ' Catch below rethrows it, and the remaining fields are not copied.
            rowCTL.Item("Month") = CBOMonth.SelectedItem.Value.ToString()
            rowCTL.Item("Desig") = CType(TXTDesig, TextBox).Text.ToString()
            ' NumericValue is stored into a System.Double column, and DataRow converts it on
            ' assignment. A value that cannot be converted throws during assignment, and the
            ' fields after it keep their previous contents.
            rowCTL.Item("Basic") = TTCBasic.NumericValue
            rowCTL.Item("SpPay") = TTCSpPay.NumericValue
            rowCTL.Item("HRA") = TTCHRA.NumericValue
            rowCTL.Item("DA") = TTCDA.NumericValue
            rowCTL.Item("AdhocInt") = TTCAdhocInt.NumericValue
            rowCTL.Item("CCA") = TTCCCA.NumericValue
            rowCTL.Item("SplAllow") = TTCSplAllow.NumericValue
            rowCTL.Item("ConveyAllow") = TTCConveyAllow.NumericValue
            rowCTL.Item("CashAllow") = TTCCashAllow.NumericValue
            rowCTL.Item("WashAllow") = TTCWashAllow.NumericValue
            rowCTL.Item("DeputAllow") = TTCDeputAllow.NumericValue
            rowCTL.Item("HillAllow") = TTCHillAllow.NumericValue
            rowCTL.Item("GradPay") = TTCGradPay.NumericValue
            rowCTL.Item("NewsAllow") = TTCNewsAllow.NumericValue
            ' The total is taken from its control exactly as shown, not recomputed from the
            ' earnings fields above.
            rowCTL.Item("TotEar") = TTCTotEar.NumericValue
            rowCTL.Item("Pf") = TTCPf.NumericValue
            rowCTL.Item("GrpIns") = TTCGrpIns.NumericValue
            rowCTL.Item("RecDep") = TTCRecDep.NumericValue
            rowCTL.Item("VolPF") = TTCVolPF.NumericValue
            rowCTL.Item("LIC") = TTCLIC.NumericValue
            rowCTL.Item("IncTax") = TTCIncTax.NumericValue
            rowCTL.Item("ProfTAX") = TTCProfTAX.NumericValue
            rowCTL.Item("FestAdv") = TTCFestAdv.NumericValue
            rowCTL.Item("SSLPrin") = TTCSSLPrin.NumericValue
            rowCTL.Item("SSLInt") = TTCSSLInt.NumericValue
            rowCTL.Item("SSLPrin2") = TTCSSLPrin2.NumericValue
            rowCTL.Item("SSLInt2") = TTCSSLInt2.NumericValue
            rowCTL.Item("HBA1") = TTCHBA1.NumericValue
            rowCTL.Item("HBA2") = TTCHBA2.NumericValue
            rowCTL.Item("HBA3") = TTCHBA3.NumericValue
            rowCTL.Item("HBA4") = TTCHBA4.NumericValue
            rowCTL.Item("HBAInt") = TTCHBAInt.NumericValue
            rowCTL.Item("RHFL") = TTCRHFL.NumericValue
            rowCTL.Item("VechAdv") = TTCVechAdv.NumericValue
            rowCTL.Item("ScrInt") = TTCScrInt.NumericValue
            rowCTL.Item("CompLoan") = TTCCompLoan.NumericValue
            rowCTL.Item("CompLoanInt") = TTCCompLoanInt.NumericValue
            rowCTL.Item("Quarters") = TTCQuarters.NumericValue
            rowCTL.Item("OtherRec") = TTCOtherRec.NumericValue
            ' GLother values are copied as plain text next to their OtherRec amounts.
            rowCTL.Item("GLother1") = CType(TXTGLother1, TextBox).Text.ToString()
            rowCTL.Item("OtherRec2") = TTCOtherRec2.NumericValue
            rowCTL.Item("GLother2") = CType(TXTGLother2, TextBox).Text.ToString()
            rowCTL.Item("OtherRec3") = TTCOtherRec3.NumericValue
            rowCTL.Item("GLother3") = CType(TXTGLother3, TextBox).Text.ToString()
            rowCTL.Item("OtherRec4") = TTCOtherRec4.NumericValue
            rowCTL.Item("GLother4") = CType(TXTGLother4, TextBox).Text.ToString()
            ' TotDedu and NetPay are likewise copied as displayed. Any mismatch between them and
            ' the individual deductions is stored as-is.
            rowCTL.Item("TotDedu") = TTCTotDedu.NumericValue
            rowCTL.Item("NetPay") = TTCNetPay.NumericValue
            rowCTL.Item("CarAdv") = TTCCarAdv.NumericValue
            rowCTL.Item("CarInt") = TTCCarInt.NumericValue
            ' HORmrk and BRRmrk are free-text remarks copied verbatim. They are the last
            ' TBLCONTROL columns, matching the end of the schema.
            rowCTL.Item("HORmrk") = CType(TXTHORmrk, TextBox).Text.ToString()
            rowCTL.Item("BRRmrk") = CType(TXTBRRmrk, TextBox).Text.ToString()

            'Control Definition datas
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowCTLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowCTLDEF)
            End If
            rowCTLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Hidden-field values are stored with ToString(), so an empty hidden field is stored
            ' as an empty string rather than DBNull.
            rowCTLDEF.Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
            rowCTLDEF.Item("URL") = HDN_URL.Value.ToString()
            rowCTLDEF.Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
            rowCTLDEF.Item("DisableAll") = HDNDisableAll.Value.ToString()

            ' Only makes sure TBLOMTASK has a row. Its columns are not filled here; the whole
            ' DataSet then goes to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowLCTL = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowLCTL)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reverse of FnAssignToDataset: it pushes row 0 of each table back into the controls. The same
    ''' column names and the same String/Double pairing must be kept in both methods, or a round
    ''' trip will lose or misplace values.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Dim rowCTL As DataRow
        Dim rowCTLDEF As DataRow
        Dim rowLCTL As DataRow
        Try

            ' The four status labels are filled first, from FnRtnColValue keyed by name, and do
            ' not depend on dsFlds. An exception here stops the method before any control is
            ' restored.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            'Value of TextBox
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                rowCTL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowCTL)
            End If
            rowCTL = dsFlds.Tables("TBLCONTROL").Rows(0)
            DTXTBranchID.Text = FnChkDBNull(rowCTL.Item("DBranchID"), "String")
            CType(TXTBranchID, TextBox).Text = FnChkDBNull(rowCTL.Item("BranchID"), "String")
            DTXTEmpNo.Text = FnChkDBNull(rowCTL.Item("DEmpNo"), "String")
            CType(TXTEmpNo, TextBox).Text = FnChkDBNull(rowCTL.Item("EmpNo"), "String")
            CType(TXTYear, TextBox).Text = FnChkDBNull(rowCTL.Item("Year"), "String")
            ' ClearSelection runs before the lookup so that only the stored month ends up
            ' selected. A DropDownList with more than one item marked Selected throws when it
            ' renders.
            CBOMonth.ClearSelection()
            ' FindByValue returns Nothing when no item has the stored value, and no month is
            ' selected.
            Dim liMonth As ListItem = CBOMonth.Items.FindByValue(FnChkDBNull(rowCTL.Item("Month"), "String"))
            If Not liMonth Is Nothing Then liMonth.Selected = True
            CType(TXTDesig, TextBox).Text = FnChkDBNull(rowCTL.Item("Desig"), "String")
            ' On the way out the amount controls are read through NumericValue, but here they are
            ' cast to TextBox and set through Text. The round trip therefore depends on the
            ' Double-tagged result of FnChkDBNull being text the control can read back as a
            ' number.
            CType(TTCBasic, TextBox).Text = FnChkDBNull(rowCTL.Item("Basic"), "Double")
            CType(TTCSpPay, TextBox).Text = FnChkDBNull(rowCTL.Item("SpPay"), "Double")
            CType(TTCHRA, TextBox).Text = FnChkDBNull(rowCTL.Item("HRA"), "Double")
            CType(TTCDA, TextBox).Text = FnChkDBNull(rowCTL.Item("DA"), "Double")
            CType(TTCAdhocInt, TextBox).Text = FnChkDBNull(rowCTL.Item("AdhocInt"), "Double")
            CType(TTCCCA, TextBox).Text = FnChkDBNull(rowCTL.Item("CCA"), "Double")
            CType(TTCSplAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("SplAllow"), "Double")
            CType(TTCConveyAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("ConveyAllow"), "Double")
            CType(TTCCashAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("CashAllow"), "Double")
            CType(TTCWashAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("WashAllow"), "Double")
            CType(TTCDeputAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("DeputAllow"), "Double")
            CType(TTCHillAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("HillAllow"), "Double")
            CType(TTCGradPay, TextBox).Text = FnChkDBNull(rowCTL.Item("GradPay"), "Double")
            CType(TTCNewsAllow, TextBox).Text = FnChkDBNull(rowCTL.Item("NewsAllow"), "Double")
            CType(TTCTotEar, TextBox).Text = FnChkDBNull(rowCTL.Item("TotEar"), "Double")
            CType(TTCPf, TextBox).Text = FnChkDBNull(rowCTL.Item("Pf"), "Double")
            CType(TTCGrpIns, TextBox).Text = FnChkDBNull(rowCTL.Item("GrpIns"), "Double")
            CType(TTCRecDep, TextBox).Text = FnChkDBNull(rowCTL.Item("RecDep"), "Double")
            CType(TTCVolPF, TextBox).Text = FnChkDBNull(rowCTL.Item("VolPF"), "Double")
            CType(TTCLIC, TextBox).Text = FnChkDBNull(rowCTL.Item("LIC"), "Double")
            CType(TTCIncTax, TextBox).Text = FnChkDBNull(rowCTL.Item("IncTax"), "Double")
            CType(TTCProfTAX, TextBox).Text = FnChkDBNull(rowCTL.Item("ProfTAX"), "Double")
            CType(TTCFestAdv, TextBox).Text = FnChkDBNull(rowCTL.Item("FestAdv"), "Double")
            CType(TTCSSLPrin, TextBox).Text = FnChkDBNull(rowCTL.Item("SSLPrin"), "Double")
            CType(TTCSSLInt, TextBox).Text = FnChkDBNull(rowCTL.Item("SSLInt"), "Double")
            CType(TTCSSLPrin2, TextBox).Text = FnChkDBNull(rowCTL.Item("SSLPrin2"), "Double")
            CType(TTCSSLInt2, TextBox).Text = FnChkDBNull(rowCTL.Item("SSLInt2"), "Double")
            CType(TTCHBA1, TextBox).Text = FnChkDBNull(rowCTL.Item("HBA1"), "Double")
            CType(TTCHBA2, TextBox).Text = FnChkDBNull(rowCTL.Item("HBA2"), "Double")
            CType(TTCHBA3, TextBox).Text = FnChkDBNull(rowCTL.Item("HBA3"), "Double")
            CType(TTCHBA4, TextBox).Text = FnChkDBNull(rowCTL.Item("HBA4"), "Double")
            CType(TTCHBAInt, TextBox).Text = FnChkDBNull(rowCTL.Item("HBAInt"), "Double")
            CType(TTCRHFL, TextBox).Text = FnChkDBNull(rowCTL.Item("RHFL"), "Double")
            CType(TTCVechAdv, TextBox).Text = FnChkDBNull(rowCTL.Item("VechAdv"), "Double")
            CType(TTCScrInt, TextBox).Text = FnChkDBNull(rowCTL.Item("ScrInt"), "Double")
            CType(TTCCompLoan, TextBox).Text = FnChkDBNull(rowCTL.Item("CompLoan"), "Double")
            CType(TTCCompLoanInt, TextBox).Text = FnChkDBNull(rowCTL.Item("CompLoanInt"), "Double")
            CType(TTCQuarters, TextBox).Text = FnChkDBNull(rowCTL.Item("Quarters"), "Double")
            CType(TTCOtherRec, TextBox).Text = FnChkDBNull(rowCTL.Item("OtherRec"), "Double")
            ' GLother values use the "String" tag because their columns are System.String, unlike
            ' the neighbouring OtherRec amounts.
            CType(TXTGLother1, TextBox).Text = FnChkDBNull(rowCTL.Item("GLother1"), "String")
            CType(TTCOtherRec2, TextBox).Text = FnChkDBNull(rowCTL.Item("OtherRec2"), "Double")
            CType(TXTGLother2, TextBox).Text = FnChkDBNull(rowCTL.Item("GLother2"), "String")
            CType(TTCOtherRec3, TextBox).Text = FnChkDBNull(rowCTL.Item("OtherRec3"), "Double")
            CType(TXTGLother3, TextBox).Text = FnChkDBNull(rowCTL.Item("GLother3"), "String")
            CType(TTCOtherRec4, TextBox).Text = FnChkDBNull(rowCTL.Item("OtherRec4"), "Double")
            CType(TXTGLother4, TextBox).Text = FnChkDBNull(rowCTL.Item("GLother4"), "String")
            ' The totals are restored exactly as stored; nothing in this method recomputes them.
            CType(TTCTotDedu, TextBox).Text = FnChkDBNull(rowCTL.Item("TotDedu"), "Double")
            CType(TTCNetPay, TextBox).Text = FnChkDBNull(rowCTL.Item("NetPay"), "Double")
            CType(TTCCarAdv, TextBox).Text = FnChkDBNull(rowCTL.Item("CarAdv"), "Double")
            CType(TTCCarInt, TextBox).Text = FnChkDBNull(rowCTL.Item("CarInt"), "Double")
            CType(TXTHORmrk, TextBox).Text = FnChkDBNull(rowCTL.Item("HORmrk"), "String")
            CType(TXTBRRmrk, TextBox).Text = FnChkDBNull(rowCTL.Item("BRRmrk"), "String")

            'Control Definition datas
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowCTLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowCTLDEF)
            End If
            rowCTLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' The hidden fields are restored last among the field values. A failure in any earlier
            ' control assignment skips these and leaves them at whatever the page already held.
            HDN_HDU_PK_ID.Value = FnChkDBNull(rowCTLDEF.Item("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(rowCTLDEF.Item("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(rowCTLDEF.Item("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(rowCTLDEF.Item("DisableAll"), "String")

            ' Makes sure TBLOMTASK has a row before the DataSet is handed to FnGetOMTaskGroup, the
            ' counterpart of the ProcClearOMTaskDS call in FnAssignToDataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowLCTL = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowLCTL)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
End Class
