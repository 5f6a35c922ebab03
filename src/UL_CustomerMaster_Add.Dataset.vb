' Copies the current values of the customer-add page's controls into the first row of each table
' in the class-level dataset dsFlds. Each table gets a new row only when it is empty, so repeated
' calls overwrite row 0 instead of adding rows. Text boxes, list selections, hidden fields, a
' checklist and grid accessors feed the columns, mostly as strings. Every named table and column
' must already exist in dsFlds before this runs. The method ends by handing the whole dataset to
' ProcClearOMTaskDS.
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports TTApp.Rules
Imports TTApp.RuleFields

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page
    'DataSet defined at Class Level

#Region " FnAssignToDataset : Assigns Values from Fields to dsFlds."
    ''' <summary>
    ''' Nothing is ever assigned to the function result, so its whole effect is the changed rows of
    ''' dsFlds.
    ''' </summary>
    Function FnAssignToDataset()
        Try

            '*****Assign Header Detls*****
            Dim drHeader As DataRow
            ' A new row is created only when the table has no rows. If the table already holds
            ' several rows, only row 0 is updated. A table name missing from dsFlds makes Tables
            ' return Nothing, and the exception is rethrown below.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drHeader = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drHeader)
            End If
            ' Rows(0) always exists here, because the check above added a row whenever the table
            ' was empty.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = DTXTBrId.Text.ToString
                ' Each identifier is written twice: the DTXT control fills the D-prefixed column
                ' and the TXT control fills the plain column. The CType to TextBox throws
                ' InvalidCastException if the control is not a TextBox.
                .Item("BrId") = CType(TXTBrId, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DCusID") = DTXTCusID.Text.ToString
                .Item("CusID") = CType(TXTCusID, System.Web.UI.WebControls.TextBox).Text.ToString
                ' For list controls the stored value is the selected item's Value, not its display
                ' text.
                .Item("TitleShrtDescr") = CBOTitleShrtDescr.SelectedItem.Value.ToString
                .Item("Initial") = CType(TXTInitial, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("MemLName") = CType(TXTMemLName, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DConstCode") = DTXTConstCode.Text.ToString
                .Item("ConstCode") = CType(TXTConstCode, System.Web.UI.WebControls.TextBox).Text.ToString
                ' A blank date of birth is stored as the fixed string "01-01-1900", while other
                ' date boxes such as ExemptedFrom or DepndDOB store an empty string as it is. For
                ' example, a blank box gives "01-01-1900", and "15-08-1990" passes through
                ' unchanged.
                If TTDDOB.Text.ToString = "" Then
                    .Item("DOB") = "01-01-1900"
                Else
                    .Item("DOB") = TTDDOB.Text.ToString
                End If
                .Item("ExemptedFrom") = TTDExpemFr.Text.ToString
                .Item("ExemptedTo") = TTDExpemto.Text.ToString
                .Item("Gender") = CBOGender.SelectedItem.Value.ToString
                .Item("CheckSum") = HDNCheckSum.Value.ToString
                .Item("SNo") = HDNSNo.Value.ToString
                .Item("GradeLevel") = CBOGradeLevel.SelectedItem.Value.ToString
                .Item("CustomerType") = CBOCustomerType.SelectedItem.Value.ToString
                .Item("DIntroBrID") = DTXTIntroBrID.Text.ToString
                .Item("IntroBrID") = CType(TXTIntroBrID, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DIntroducerID") = DTXTIntroducerID.Text.ToString
                .Item("IntroducerID") = CType(TXTIntroducerID, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("GSTFlag") = CBOGSTFlag.SelectedItem.Value.ToString
                .Item("RelatedPar") = CBORelapar.SelectedItem.Value.ToString
                .Item("IncTaxReq") = CBOIncTaxReq.SelectedItem.Value.ToString
                .Item("Discount") = CType(TXTDisco, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("GSTNo") = CType(TXTGSTNo, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("PanNo") = CType(TXTPanNo, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("Education") = CBOEducation.SelectedItem.Value.ToString
                .Item("Occupation") = CBOOccupation.SelectedItem.Value.ToString
                .Item("Proffession") = CBOProffession.SelectedItem.Value.ToString
                .Item("EmployedIn") = CBOEmployedIn.SelectedItem.Value.ToString
                .Item("Grade") = CBOGrade.SelectedItem.Value.ToString
                ' This is the only header column that takes the control's NumericValue rather than
                ' its text.
                .Item("YrsinService") = TTNYrsinService.NumericValue
                .Item("EmployersName") = CType(TXTEmployersName, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("AnnualIncome") = CBOAnnualIncome.SelectedItem.Value.ToString
                .Item("Headofthefamily") = CBOHeadofthefamily.SelectedItem.Value.ToString
                .Item("WhetherStaff") = CBOWhetherStaff.SelectedItem.Value.ToString
                .Item("DEmpId") = DTXTEmpId.Text.ToString
                .Item("EmpId") = CType(TXTEmpId, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("MaritalStatus") = CBOMaritalStatus.SelectedItem.Value.ToString
                .Item("SurType") = CBOSurType.SelectedItem.Value.ToString
                .Item("MemFatHusLName") = CType(TXTMemFatHusLName, System.Web.UI.WebControls.TextBox).Text.ToString
                ' Remarks is the only field passed through objEncoder.Encode, so this column holds
                ' the encoded form of the multiline text rather than the raw input.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text.ToString)
            End With

            '*****Assign Control Detls*****
            Dim drControl As DataRow
            ' TBLCONTROL is filled entirely from hidden-field values, which carry page state
            ' rather than customer fields.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Address") = HDNAddressHdn.Value.ToString
                .Item("BusnsDate") = HDNBusnsDate.Value.ToString
                .Item("MnuID") = HDNMnuID.Value.ToString
                .Item("ScrMVal") = HDNScrMVal.Value.ToString
                .Item("OprBrId") = HDNOprBrId.Value.ToString
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value.ToString
                .Item("ImageHdn") = HDNImageHdn.Value.ToString
                .Item("NewCusID") = HDNNewCusID.Value.ToString
                .Item("AutoNum") = HDNAutoNum.Value.ToString
                .Item("AcctCharge") = HDNAcctCharge.Value.ToString
                .Item("ShrType") = HDNShrType.Value.ToString
                .Item("ConstypeHdn") = HDNConstypeHdn.Value.ToString
            End With

            '*****Assign DetlGrid1 Detls*****
            Dim drDetlGrid1 As DataRow
            ' The share-account table follows the same empty-check pattern and holds a single
            ' account row.
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                drDetlGrid1 = dsFlds.Tables("CUS_tShrAcctMst").NewRow
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drDetlGrid1)
            End If
            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
                .Item("AltID") = CType(TXTAltID, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DPrdID") = DTXTPrdID.Text.ToString
                .Item("PrdID") = CType(TXTPrdID, System.Web.UI.WebControls.TextBox).Text.ToString
                ' AcctID is read from a label, not from an input control, so it carries whatever
                ' the page last displayed there.
                .Item("AcctID") = LBLAcctID.Text.ToString
                .Item("WhetherRepatriate") = CBOWhetherRepatriate.SelectedItem.Value.ToString
                .Item("RepatriateCountry") = CType(TXTRepatriateCountry, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DtOfLeaving") = TTDDtOfLeaving.Text.ToString
                .Item("DtOfLandingIndia") = TTDDtOfLandingIndia.Text.ToString
                .Item("PlaceOfLanding") = CType(TXTPlaceOfLanding, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("AcctCyID") = CBOAcctCyID.SelectedItem.Value.ToString
                .Item("DConstituent") = DTXTConstituent.Text.ToString
                .Item("Constituent") = CType(TXTConstituent, System.Web.UI.WebControls.TextBox).Text.ToString
            End With

            '*****Assign DetlGrid2 Detls*****
            Dim drDetlGrid2 As DataRow
            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                drDetlGrid2 = dsFlds.Tables("CUS_tAcctCharges").NewRow
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drDetlGrid2)
            End If
            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)
                ' The entire checklist is reduced by FnGetFromChkLst to one value in a single
                ' ChargeId column, instead of one row per checked item.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)
            End With

            '*****Assign Description Detls*****
            Dim drDescription As DataRow
            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                drDescription = dsFlds.Tables("CUS_tMemTypes").NewRow
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drDescription)
            End If
            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
                ' Grid-backed tables store four values in one row: the grid XML, the totals XML,
                ' the deleted rows and the record count. The grid's full content therefore travels
                ' in one row rather than one row per grid line.
                .Item("Description_GrdXml") = GRDDescription.GetGridXml
                .Item("Description_TotXml") = GRDDescription.GetTotXml
                .Item("Description_DelRows") = GRDDescription.GetDelRows
                .Item("Description_GridRecCnt") = GRDDescription.GetRecCnt
            End With

            '*****Assign SubmittedId1 Detls*****
            Dim drSubmittedId1 As DataRow
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                drSubmittedId1 = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drSubmittedId1)
            End If
            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
                ' As in the header, the ID type is stored both in its D-prefixed column and in its
                ' plain column.
                .Item("DIdShrtDescr") = DTXTIdShrtDescr.Text.ToString
                .Item("IdShrtDescr") = CType(TXTIdShrtDescr, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("IdNo") = CType(TXTIdNo, System.Web.UI.WebControls.TextBox).Text.ToString
            End With

            '*****Assign Detail Detls*****
            Dim drDetail As DataRow
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                drDetail = dsFlds.Tables("CUS_tGeneral").NewRow
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drDetail)
            End If
            With dsFlds.Tables("CUS_tGeneral").Rows(0)
                ' This uses the same four-value grid pattern as GRDDescription, applied to
                ' GRDDetail.
                .Item("Detail_GrdXml") = GRDDetail.GetGridXml
                .Item("Detail_TotXml") = GRDDetail.GetTotXml
                .Item("Detail_DelRows") = GRDDetail.GetDelRows
                .Item("Detail_GridRecCnt") = GRDDetail.GetRecCnt
            End With

            '*****Assign DependentDetl Detls*****
            Dim drDependentDetl As DataRow
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                drDependentDetl = dsFlds.Tables("CUS_tDependentDetl").NewRow
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drDependentDetl)
            End If
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
                .Item("Title") = CBOTitle.SelectedItem.Value.ToString
                ' The column carries the table-name suffix so it stays distinct from the header's
                ' Initial column.
                .Item("Initial_CUS_tDependentDetl") = CType(TXTInitial_CUS_tDependentDetl, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DepndLName") = CType(TXTDepndLName, System.Web.UI.WebControls.TextBox).Text.ToString
                .Item("DepndReln") = CBODepndReln.SelectedItem.Value.ToString
                ' No blank-date substitution is applied here, unlike DOB, so an empty dependent
                ' birth date is stored as an empty string.
                .Item("DepndDOB") = TTDDepndDOB.Text.ToString
            End With

            ' TBLCONTROLDEF takes its values from hidden fields, just like TBLCONTROL.
            Dim drOMHeader As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drOMHeader = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drOMHeader)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            Dim drOMTask As DataRow
            ' No TBLOMTASK column is set here. The row is only guaranteed to exist so the table
            ' has at least one row when ProcClearOMTaskDS receives dsFlds.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ' This call must stay after all the assignments above, because it is given the fully
            ' populated dataset.
            ProcClearOMTaskDS(dsFlds)

        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try
    End Function
#End Region

End Class
