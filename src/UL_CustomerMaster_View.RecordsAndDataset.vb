' Copies the customer master page's controls into an in-memory DataSet, sends it to a back-end
' object for a fetch or a delete, and rebuilds page session state from key fields. FnInitDataset
' must run first: it builds dsFlds with ten tables of one row each, and FnAssignToDataset writes
' into row 0 of those same tables by name. FnGetHistoryValues, FnGetDraftValues and FnDeleteValues
' follow the same sequence. Each fills the dataset, stamps it, serializes it with objXmlMsg,
' passes the XML to objOMan, feeds the reply back through objXmlMsg, and then calls FnExecuteTask.
' All of them share the page-level dsFlds, ColnEntVar, blnAllowOverride and the error-message
' strings.
Option Explicit On
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the first element of the string array that objOMan.FnFetchFrmDB gives back. Along
    ''' the way it refreshes dsFlds from the page and sends it through objXmlMsg in both directions.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            ' Page values must be in dsFlds before serialization, or the XML would carry whatever
            ' the dataset last held.
            FnAssignToDataset()
            ' No table built by FnInitDataset declares an evDateTime column, so where this stamp
            ' ends up depends on FnChangeColValues. It is applied after FnAssignToDataset, so the
            ' copy from the page cannot replace it.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Variable Declarations
            Dim StrSubDet() As String
            ' The dataset is turned into an XML string together with ColnEntVar, and that string
            ' goes to the fetch call. The result is indexed at 0 and 1 below, so a reply with
            ' fewer than two elements raises IndexOutOfRangeException, which the Catch rethrows.
            StrSubDet = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The second element of the reply goes back to FuncGetXMLString with the same dsFlds,
            ' ColnEntVar and StrDetXmlSchema that were used to build the request.
            objXmlMsg.FuncGetXMLString(StrSubDet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Assigning the function name sets the return value without leaving the method, so
            ' FnExecuteTask still runs afterwards.
            FnGetHistoryValues = StrSubDet(0)
            'Added on 10/02/2010 to set the DateHandling object if LeftDate fields are changed
            FnExecuteTask(False)
        Catch
            ' A bare Throw rethrows with the original stack trace. Nothing is rolled back, so
            ' dsFlds keeps whatever the earlier steps had written into it.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnGetHistoryValues line for line and also calls FnFetchFrmDB. An edit to
    ''' one of the two is not picked up by the other.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Variable Declarations
            Dim StrSubDet() As String
            ' The same fetch call as the history path. The two methods differ only in name, not in
            ' the request they send.
            StrSubDet = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSubDet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrSubDet(0)
            'Added on 10/02/2010 to set the DateHandling object if LeftDate fields are changed
            FnExecuteTask(False)
        Catch
            ' Rethrows unchanged, leaving dsFlds in whatever partial state it had reached.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The same fill, stamp, serialize and reply sequence as the fetch methods, except that the XML
    ''' goes to objOMan.FnDeleteFrmDB. The dataset must therefore hold the key columns BrId and
    ''' CusID taken from the page.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Variable Declarations
            Dim StrSubDet() As String
            ' The delete request carries the whole dataset, not only the keys, because
            ' FuncSetXMLString receives all of dsFlds.
            StrSubDet = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSubDet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' As with the fetch paths, the first element of the reply is the result and the second
            ' was handed to FuncGetXMLString.
            FnDeleteValues = StrSubDet(0)
            'Added on 10/02/2010 to set the DateHandling object if LeftDate fields are changed
            FnExecuteTask(False)
        Catch
            ' Rethrows without cleanup. If the failure happened after FnDeleteFrmDB returned,
            ' FnExecuteTask never runs.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one separator-joined string under the session key SessionVar &amp; "CALLED". The
    ''' fields are SessionVar, the letter E, the stored PrntTlBarAXN value, BrId and CusID, with no
    ''' separator after the last one. For example, with SessionVar "CM", separator "~", PrntTlBarAXN
    ''' "N", BrId "01" and CusID "123", the result is "CM~E~N~01~123".
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try

#Region "Variable Declarations"

            Dim SessionVar As String
            ' The same prefix is used to read the PrntTlBarAXN entry below, so both session keys
            ' depend on what FnRetPageHdnVal returns for index 2 of the hidden query-string value.
            SessionVar = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

#End Region
            'To initialize Session CALLED variable
            'This session variable 'CALLED' will be set and checked in respective pages
            Session(SessionVar & "CALLED") = SessionVar & StrSeperator

            'Set TblStatusBar hdn val Edit to Session CALLED variable
            Session(SessionVar & "CALLED") += "E" & StrSeperator

            'Set TblStatusBar hdn val NextPreAXN to Session CALLED variable
            Session(SessionVar & "CALLED") += Session(SessionVar & "PrntTlBarAXN") + StrSeperator

            'Set Primary Key Field Value(NumberBox) To Session CALLED variable
            Session(SessionVar & "CALLED") += CType(TXTBrId, System.Web.UI.WebControls.TextBox).Text.ToString & StrSeperator

            'Set Primary Key Field Value(NumberBox) To Session CALLED variable
            Session(SessionVar & "CALLED") += CType(TXTCusID, System.Web.UI.WebControls.TextBox).Text.ToString

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL, discarding any earlier contents. It creates
    ''' ten tables, and each one gets exactly one row before its columns are added.
    ''' FnAssignToDataset later looks up every table and column by these exact names.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            'Create Dataset
            dsFlds = New DataSet
            ' With the standard DataSet XML methods, DataSetName becomes the root element name, so
            ' renaming it changes the shape of any XML produced from the dataset.
            dsFlds.DataSetName = "DETAIL"

            'CUS_tCusMst Table
            dsFlds.Tables.Add("CUS_tCusMst")

            'Create a row - For Header Table just add a single row
            Dim HdrRowList As DataRow
            Dim HdrColList As DataColumnCollection
            ' The row is added before any column exists. Each column added afterwards gives this
            ' existing row DBNull in that column until FnAssignToDataset fills it.
            HdrRowList = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(HdrRowList)

            'Add columns and assign datatypes
            HdrColList = dsFlds.Tables("CUS_tCusMst").Columns
            With HdrColList
                ' Each name here must match a key used in FnAssignToDataset. A DataRow indexer
                ' given an unknown column name throws ArgumentException at assignment time.
                .Add("DBrId", Type.GetType("System.String"))
                .Add("BrId", Type.GetType("System.String"))
                .Add("DCusID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("TitleShrtDescr", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))
                .Add("DConstCode", Type.GetType("System.String"))
                .Add("ConstCode", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("Gender", Type.GetType("System.String"))
                .Add("CheckSum", Type.GetType("System.String"))
                .Add("SNo", Type.GetType("System.String"))
                .Add("GradeLevel", Type.GetType("System.String"))
                .Add("CustomerType", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
                .Add("MaritalStatus", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("DIntroducerID", Type.GetType("System.String"))
                .Add("IntroducerID", Type.GetType("System.String"))
                .Add("IntroBrID", Type.GetType("System.String"))
                .Add("IncTaxReq", Type.GetType("System.String"))
                .Add("PanNo", Type.GetType("System.String"))
                .Add("Education", Type.GetType("System.String"))
                .Add("Occupation", Type.GetType("System.String"))
                .Add("Proffession", Type.GetType("System.String"))
                .Add("EmployedIn", Type.GetType("System.String"))
                .Add("Grade", Type.GetType("System.String"))
                .Add("YrsinService", Type.GetType("System.String"))
                .Add("EmployersName", Type.GetType("System.String"))
                .Add("AnnualIncome", Type.GetType("System.String"))
                .Add("Headofthefamily", Type.GetType("System.String"))
                .Add("WhetherStaff", Type.GetType("System.String"))
                .Add("DEmpId", Type.GetType("System.String"))
                .Add("EmpId", Type.GetType("System.String"))
            End With

            'TBLCONTROLS Table
            dsFlds.Tables.Add("TBLCONTROL")

            'Create a row - For Header Table just add a single row
            Dim TblControlRow As DataRow
            Dim TblControlColList As DataColumnCollection
            TblControlRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(TblControlRow)

            'Add columns to TblControls and assign datatypes
            TblControlColList = dsFlds.Tables("TBLCONTROL").Columns
            With TblControlColList
                ' TBLCONTROL holds the page's hidden-field values rather than customer data. It is
                ' filled from HDN controls in FnAssignToDataset.
                .Add("Address", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("OprBrId", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))
                .Add("ImageHdn", Type.GetType("System.String"))
                .Add("NewCusID", Type.GetType("System.String"))
                .Add("AutoNum", Type.GetType("System.String"))
                .Add("AcctCharge", Type.GetType("System.String"))
                .Add("ShrType", Type.GetType("System.String"))
                .Add("ConstypeHdn", Type.GetType("System.String"))
            End With

            'CUS_tAcctCharges Table
            dsFlds.Tables.Add("CUS_tAcctCharges")

            'Create a row - For Header Table just add a single row
            Dim HdrAcctChargesRowList As DataRow
            Dim HdrAcctChargesColList As DataColumnCollection
            HdrAcctChargesRowList = dsFlds.Tables("CUS_tAcctCharges").NewRow
            dsFlds.Tables("CUS_tAcctCharges").Rows.Add(HdrAcctChargesRowList)

            'Add columns and assign datatypes
            HdrAcctChargesColList = dsFlds.Tables("CUS_tAcctCharges").Columns
            With HdrAcctChargesColList
                ' Holds a single string built from the charge checklist, not one row per charge.
                .Add("ChargeId", Type.GetType("System.String"))
            End With

            'CUS_tShrAcctMst Table
            dsFlds.Tables.Add("CUS_tShrAcctMst")

            'Create a row - For Header Table just add a single row
            Dim HdrShrAcctMstRowList As DataRow
            Dim HdrShrAcctMstColList As DataColumnCollection
            HdrShrAcctMstRowList = dsFlds.Tables("CUS_tShrAcctMst").NewRow
            dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(HdrShrAcctMstRowList)

            'Add columns and assign datatypes
            HdrShrAcctMstColList = dsFlds.Tables("CUS_tShrAcctMst").Columns
            With HdrShrAcctMstColList
                ' Like the other header tables, this one carries only the single row added above.
                ' Only row 0 is ever written.
                .Add("AltID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("WhetherRepatriate", Type.GetType("System.String"))
                .Add("RepatriateCountry", Type.GetType("System.String"))
                .Add("DtOfLeaving", Type.GetType("System.String"))
                .Add("DtOfLandingIndia", Type.GetType("System.String"))
                .Add("PlaceOfLanding", Type.GetType("System.String"))
                .Add("AcctCyID", Type.GetType("System.String"))
                .Add("DConstituent", Type.GetType("System.String"))
                .Add("Constituent", Type.GetType("System.String"))
            End With

            'CUS_tMemTypes Table
            dsFlds.Tables.Add("CUS_tMemTypes")
            'Create one row that can be used for the page record
            Dim GrdRowList1 As DataRow
            Dim GrdColList1 As DataColumnCollection
            GrdRowList1 = dsFlds.Tables("CUS_tMemTypes").NewRow()
            dsFlds.Tables("CUS_tMemTypes").Rows.Add(GrdRowList1)

            'Add columns and assign datatypes
            GrdColList1 = dsFlds.Tables("CUS_tMemTypes").Columns
            With GrdColList1
                ' The grid tables store a grid's entire state as strings in one row: the grid XML,
                ' the totals XML and the deleted rows.
                .Add("Description_GrdXml", Type.GetType("System.String"))
                .Add("Description_TotXml", Type.GetType("System.String"))
                .Add("Description_DelRows", Type.GetType("System.String"))
                ' Int32 is typed so the record count is stored as a number. This column and
                ' Detail_GridRecCnt are the only non-string columns in the dataset.
                .Add("Description_GridRecCnt", Type.GetType("System.Int32"))
            End With

            'CUS_tMemSubmittedId Table
            dsFlds.Tables.Add("CUS_tMemSubmittedId")

            'Create a row - For Header Table just add a single row
            Dim HdrMemSubmittedIdRowList As DataRow
            Dim HdrMemSubmittedIdColList As DataColumnCollection
            HdrMemSubmittedIdRowList = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
            dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(HdrMemSubmittedIdRowList)

            'Add columns and assign datatypes
            HdrMemSubmittedIdColList = dsFlds.Tables("CUS_tMemSubmittedId").Columns
            With HdrMemSubmittedIdColList
                .Add("DIdShrtDescr", Type.GetType("System.String"))
                .Add("IdShrtDescr", Type.GetType("System.String"))
                .Add("IdNo", Type.GetType("System.String"))
            End With

            'CUS_tGeneral Table
            dsFlds.Tables.Add("CUS_tGeneral")
            'Create one row that can be used for the page record
            Dim GrdRowList2 As DataRow
            Dim GrdColList2 As DataColumnCollection
            GrdRowList2 = dsFlds.Tables("CUS_tGeneral").NewRow()
            dsFlds.Tables("CUS_tGeneral").Rows.Add(GrdRowList2)

            'Add columns and assign datatypes
            GrdColList2 = dsFlds.Tables("CUS_tGeneral").Columns
            With GrdColList2
                ' Same four-column layout as CUS_tMemTypes, but fed from GRDDetail instead of
                ' GRDDescription.
                .Add("Detail_GrdXml", Type.GetType("System.String"))
                .Add("Detail_TotXml", Type.GetType("System.String"))
                .Add("Detail_DelRows", Type.GetType("System.String"))
                .Add("Detail_GridRecCnt", Type.GetType("System.Int32"))
            End With

            'CUS_tDependentDetl Table
            dsFlds.Tables.Add("CUS_tDependentDetl")

            'Create a row - For Header Table just add a single row
            Dim HdrDependentDetlRowList As DataRow
            Dim HdrDependentDetlColList As DataColumnCollection
            HdrDependentDetlRowList = dsFlds.Tables("CUS_tDependentDetl").NewRow
            dsFlds.Tables("CUS_tDependentDetl").Rows.Add(HdrDependentDetlRowList)

            'Add columns and assign datatypes
            HdrDependentDetlColList = dsFlds.Tables("CUS_tDependentDetl").Columns
            With HdrDependentDetlColList
                .Add("Title", Type.GetType("System.String"))
                ' The column name matches the control VLBInitial_CUS_tDependentDetl that supplies
                ' it, and is distinct from the Initial column in CUS_tCusMst.
                .Add("Initial_CUS_tDependentDetl", Type.GetType("System.String"))
                .Add("DepndLName", Type.GetType("System.String"))
                .Add("DepndReln", Type.GetType("System.String"))
                .Add("DepndDOB", Type.GetType("System.String"))
            End With

            'TBLCONTROLDEF Table
            dsFlds.Tables.Add("TBLCONTROLDEF")

            'Create a row - For Header Table just add a single row
            Dim TblControlDefRow As DataRow
            Dim TblControlDefColList As DataColumnCollection
            TblControlDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TblControlDefRow)

            'Add columns to TblControlDef and assign datatypes
            TblControlDefColList = dsFlds.Tables("TBLCONTROLDEF").Columns
            With TblControlDefColList
                ' These four values come from hidden fields and are copied back on every
                ' FnAssignToDataset call.
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            'TBLOMTASK Table
            dsFlds.Tables.Add("TBLOMTASK")

            'Create a row - For Header Table just add a single row
            Dim TblOMTaskRow As DataRow
            Dim TblOMTaskColList As DataColumnCollection
            TblOMTaskRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(TblOMTaskRow)

            'Add columns to TblOMTask and assign datatypes
            TblOMTaskColList = dsFlds.Tables("TBLOMTASK").Columns
            With TblOMTaskColList
                ' No page value is copied into these columns by FnAssignToDataset. That method
                ' only ensures the row exists and hands the dataset to ProcClearOMTaskDS.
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
    ''' Copies every relevant control on the page into row 0 of the matching dsFlds table,
    ''' overwriting earlier values. It assumes FnInitDataset has created the tables. A missing table
    ''' makes the name lookup return Nothing, and the Rows access then throws.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            'Assign To Dataset
            Dim HdrRowList1 As DataRow
            Dim TblControlRow As DataRow
            Dim AcctChargesHdrRowList As DataRow
            Dim ShrAcctMstHdrRowList As DataRow
            Dim MemTypesGrdRow1 As DataRow
            Dim MemSubmittedIdHdrRowList As DataRow
            Dim GeneralGrdRow2 As DataRow
            Dim DependentDetlHdrRowList As DataRow
            Dim TblControlDefRow As DataRow
            Dim TblOMTaskRow As DataRow
            Dim HdrDataRow1, TblControlDataRow, AcctChargesDataRow, ShrAcctMstDataRow, MemTypesDataRow1 As DataRow
            Dim MemSubmittedIdDataRow, GeneralDataRow2, DependentDetlDataRow, TblControlDefDataRow As DataRow

            ' Re-creates row 0 if the table's rows were removed after initialization, so the
            ' Rows(0) access below cannot fail on an empty table.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                HdrRowList1 = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(HdrRowList1)
            End If
            ' Only the first row is filled. Any extra rows added elsewhere keep their old values.
            HdrDataRow1 = dsFlds.Tables("CUS_tCusMst").Rows(0)
            HdrDataRow1("DBrId") = Me.DTXTBrId.Text.ToString
            HdrDataRow1("BrId") = CType(Me.TXTBrId, System.Web.UI.WebControls.TextBox).Text.ToString
            HdrDataRow1("DCusID") = Me.DTXTCusID.Text.ToString
            HdrDataRow1("CusID") = CType(Me.TXTCusID, System.Web.UI.WebControls.TextBox).Text.ToString
            HdrDataRow1("TitleShrtDescr") = Me.VLBTitleShrtDescr.Text.ToString
            HdrDataRow1("Initial") = Me.VLBInitial.Text.ToString
            HdrDataRow1("MemLName") = Me.VLBMemLName.Text.ToString
            HdrDataRow1("DConstCode") = Me.DVLBConstCode.Text.ToString
            HdrDataRow1("ConstCode") = Me.VLBConstCode.Text.ToString
            HdrDataRow1("DOB") = Me.VLBDOB.Text.ToString
            HdrDataRow1("Gender") = Me.VLBGender.Text.ToString
            HdrDataRow1("CheckSum") = Me.HDNCheckSum.Value.ToString
            HdrDataRow1("SNo") = Me.HDNSNo.Value.ToString
            HdrDataRow1("GradeLevel") = Me.VLBGradeLevel.Text.ToString
            HdrDataRow1("CustomerType") = Me.VLBCustomerType.Text.ToString
            ' Remarks is the only field passed through objEncoder before storage, so code reading
            ' this column gets the encoded form rather than the raw text.
            HdrDataRow1("Remarks") = objEncoder.Encode(MULRemarks.Text.ToString) 'Encode the string 
            HdrDataRow1("MaritalStatus") = Me.VLBMaritalStatus.Text.ToString
            HdrDataRow1("SurType") = Me.VLBSurType.Text.ToString
            HdrDataRow1("MemFatHusLName") = Me.VLBMemFatHusLName.Text.ToString
            HdrDataRow1("DIntroducerID") = Me.DVLBIntroducerID.Text.ToString
            HdrDataRow1("IntroducerID") = Me.VLBIntroducerID.Text.ToString
            HdrDataRow1("IntroBrID") = Me.VLBIntroBrID.Text.ToString
            HdrDataRow1("IncTaxReq") = Me.VLBIncTaxReq.Text.ToString
            HdrDataRow1("PanNo") = Me.VLBPanNo.Text.ToString
            HdrDataRow1("Education") = Me.VLBEducation.Text.ToString
            HdrDataRow1("Occupation") = Me.VLBOccupation.Text.ToString
            HdrDataRow1("Proffession") = Me.VLBProffession.Text.ToString
            HdrDataRow1("EmployedIn") = Me.VLBEmployedIn.Text.ToString
            HdrDataRow1("Grade") = Me.VLBGrade.Text.ToString
            HdrDataRow1("YrsinService") = Me.VLBYrsinService.Text.ToString
            HdrDataRow1("EmployersName") = Me.VLBEmployersName.Text.ToString
            HdrDataRow1("AnnualIncome") = Me.VLBAnnualIncome.Text.ToString
            HdrDataRow1("Headofthefamily") = Me.VLBHeadofthefamily.Text.ToString
            HdrDataRow1("WhetherStaff") = Me.VLBWhetherStaff.Text.ToString
            HdrDataRow1("DEmpId") = Me.DVLBEmpId.Text.ToString
            HdrDataRow1("EmpId") = Me.VLBEmpId.Text.ToString
            'Clear the objects
            HdrDataRow1 = Nothing

            'Assign to the TBLCONTROL Table rows and columns
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                TblControlRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TblControlRow)
            End If
            TblControlDataRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            TblControlDataRow("Address") = Me.HDNAddressHdn.Value.ToString
            TblControlDataRow("BusnsDate") = Me.HDNBusnsDate.Value.ToString
            TblControlDataRow("MnuID") = Me.HDNMnuID.Value.ToString
            TblControlDataRow("ScrMVal") = Me.HDNScrMVal.Value.ToString
            TblControlDataRow("OprBrId") = Me.HDNOprBrId.Value.ToString
            TblControlDataRow("AddressRdOnly") = Me.HDNAddressRdOnly.Value.ToString
            TblControlDataRow("ImageHdn") = Me.HDNImageHdn.Value.ToString
            TblControlDataRow("NewCusID") = Me.HDNNewCusID.Value.ToString
            TblControlDataRow("AutoNum") = Me.HDNAutoNum.Value.ToString
            TblControlDataRow("AcctCharge") = Me.HDNAcctCharge.Value.ToString
            TblControlDataRow("ShrType") = Me.HDNShrType.Value.ToString
            TblControlDataRow("ConstypeHdn") = Me.HDNConstypeHdn.Value.ToString
            ' Setting the local to Nothing only drops the reference. The row stays in the table
            ' with the values just written.
            TblControlDataRow = Nothing

            'Asign to CUS_tAcctCharges Table Columns
            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                AcctChargesHdrRowList = dsFlds.Tables("CUS_tAcctCharges").NewRow
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(AcctChargesHdrRowList)
            End If
            AcctChargesDataRow = dsFlds.Tables("CUS_tAcctCharges").Rows(0)
            ' Whatever FnGetFromChkLst builds from CKLChargeId is stored as a single string in the
            ' single charges row.
            AcctChargesDataRow("ChargeId") = FnGetFromChkLst(Me.CKLChargeId)
            AcctChargesDataRow = Nothing

            'Asign to CUS_tShrAcctMst Table Columns
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                ShrAcctMstHdrRowList = dsFlds.Tables("CUS_tShrAcctMst").NewRow
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(ShrAcctMstHdrRowList)
            End If
            ShrAcctMstDataRow = dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
            ShrAcctMstDataRow("AltID") = Me.VLBAltID.Text.ToString
            ShrAcctMstDataRow("DPrdID") = Me.DVLBPrdID.Text.ToString
            ShrAcctMstDataRow("PrdID") = Me.VLBPrdID.Text.ToString
            ShrAcctMstDataRow("AcctID") = Me.VLBAcctID.Text.ToString
            ShrAcctMstDataRow("WhetherRepatriate") = Me.VLBWhetherRepatriate.Text.ToString
            ShrAcctMstDataRow("RepatriateCountry") = Me.VLBRepatriateCountry.Text.ToString
            ShrAcctMstDataRow("DtOfLeaving") = Me.VLBDtOfLeaving.Text.ToString
            ShrAcctMstDataRow("DtOfLandingIndia") = Me.VLBDtOfLandingIndia.Text.ToString
            ShrAcctMstDataRow("PlaceOfLanding") = Me.VLBPlaceOfLanding.Text.ToString
            ShrAcctMstDataRow("AcctCyID") = Me.VLBAcctCyID.Text.ToString
            ShrAcctMstDataRow("DConstituent") = Me.DVLBConstituent.Text.ToString
            ShrAcctMstDataRow("Constituent") = Me.VLBConstituent.Text.ToString
            ShrAcctMstDataRow = Nothing

            'Assign to CUS_tMemTypes Table Columns
            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                MemTypesGrdRow1 = dsFlds.Tables("CUS_tMemTypes").NewRow
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(MemTypesGrdRow1)
            End If
            MemTypesDataRow1 = dsFlds.Tables("CUS_tMemTypes").Rows(0)
            ' The grid control is cast to WELNONO.Grid each time to reach its accessor methods. An
            ' incompatible control type would throw InvalidCastException here.
            MemTypesDataRow1("Description_GrdXml") = CType(Me.GRDDescription, WELNONO.Grid).GetGridXml
            MemTypesDataRow1("Description_TotXml") = CType(Me.GRDDescription, WELNONO.Grid).GetTotXml
            MemTypesDataRow1("Description_DelRows") = CType(Me.GRDDescription, WELNONO.Grid).GetDelRows
            ' The value goes into the Int32 column created in FnInitDataset. A result that cannot
            ' be converted to Int32 makes the assignment throw.
            MemTypesDataRow1("Description_GridRecCnt") = CType(Me.GRDDescription, WELNONO.Grid).GetRecCnt
            MemTypesDataRow1 = Nothing

            'Assign to CUS_tMemSubmittedId Table Columns
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                MemSubmittedIdHdrRowList = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(MemSubmittedIdHdrRowList)
            End If
            MemSubmittedIdDataRow = dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
            MemSubmittedIdDataRow("DIdShrtDescr") = Me.DVLBIdShrtDescr.Text.ToString
            MemSubmittedIdDataRow("IdShrtDescr") = Me.VLBIdShrtDescr.Text.ToString
            MemSubmittedIdDataRow("IdNo") = Me.VLBIdNo.Text.ToString
            MemSubmittedIdDataRow = Nothing

            'Assign to CUS_tGeneral Table Columns
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                GeneralGrdRow2 = dsFlds.Tables("CUS_tGeneral").NewRow
                dsFlds.Tables("CUS_tGeneral").Rows.Add(GeneralGrdRow2)
            End If
            GeneralDataRow2 = dsFlds.Tables("CUS_tGeneral").Rows(0)
            ' Mirrors the CUS_tMemTypes block, reading from GRDDetail into the Detail_ columns.
            GeneralDataRow2("Detail_GrdXml") = CType(Me.GRDDetail, WELNONO.Grid).GetGridXml
            GeneralDataRow2("Detail_TotXml") = CType(Me.GRDDetail, WELNONO.Grid).GetTotXml
            GeneralDataRow2("Detail_DelRows") = CType(Me.GRDDetail, WELNONO.Grid).GetDelRows
            GeneralDataRow2("Detail_GridRecCnt") = CType(Me.GRDDetail, WELNONO.Grid).GetRecCnt
            GeneralDataRow2 = Nothing

            'Assign to CUS_tDependentDetl Table Columns
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                DependentDetlHdrRowList = dsFlds.Tables("CUS_tDependentDetl").NewRow
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(DependentDetlHdrRowList)
            End If
            DependentDetlDataRow = dsFlds.Tables("CUS_tDependentDetl").Rows(0)
            DependentDetlDataRow("Title") = Me.VLBTitle.Text.ToString
            DependentDetlDataRow("Initial_CUS_tDependentDetl") = Me.VLBInitial_CUS_tDependentDetl.Text.ToString
            DependentDetlDataRow("DepndLName") = Me.VLBDepndLName.Text.ToString
            DependentDetlDataRow("DepndReln") = Me.VLBDepndReln.Text.ToString
            DependentDetlDataRow("DepndDOB") = Me.VLBDepndDOB.Text.ToString
            DependentDetlDataRow = Nothing

            'Assign to the TBLCONTROLDEF Table rows and columns
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TblControlDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TblControlDefRow)
            End If
            TblControlDefDataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' The hidden values are copied back on each call, so they travel with every request
            ' built from dsFlds.
            TblControlDefDataRow("HDU_PK_ID") = Me.HDN_HDU_PK_ID.Value.ToString
            TblControlDefDataRow("URL") = Me.HDN_URL.Value.ToString
            TblControlDefDataRow("DynTlBrChange") = Me.HdnDynTlBrChange.Value.ToString
            TblControlDefDataRow("DisableAll") = Me.HDNDisableAll.Value.ToString
            TblControlDefDataRow = Nothing

            'Assign to the TBLOMTASK Table rows and columns
            'Reset the TBLOMTASK Row and clear all the values in this table
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                TblOMTaskRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TblOMTaskRow)
            End If
            ' ProcClearOMTaskDS receives the whole dataset after the TBLOMTASK row is guaranteed
            ' to exist, and nothing from the page is written to that table here.
            ProcClearOMTaskDS(dsFlds)


        Catch
            ' Any failure partway leaves the earlier tables already updated and the later ones
            ' still holding their previous values.
            Throw
        End Try
    End Function

End Class
