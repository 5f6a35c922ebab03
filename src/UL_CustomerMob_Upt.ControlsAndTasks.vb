' Moves values between the shared dataset dsFlds and the page's text boxes and hidden fields, and
' sends that dataset through objOMan for execute, print, UI-event and page-init requests.
' FnRetriveFromDs copies the first row of several tables into controls, FnClearDataset blanks
' those rows, and FnClearCtls and FnClearKeyCtls blank the controls. Before it touches a table,
' each of these methods adds an empty row if the table has none, so Rows(0) exists afterwards. The
' round-trip methods follow one order: copy controls into dsFlds (not for page init), stamp
' evDateTime, serialize with objXmlMsg, call objOMan, merge strarry(1) back into dsFlds, return
' strarry(0), then call FnExecuteTask. FnExecuteTask reads evTaskName, emits a client script and
' runs the matching server tasks.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml.XPath


Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the controls from dsFlds. Reading can change the dataset: any listed table that is
    ''' empty gets a blank row added, and that row stays in dsFlds after the method returns.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The status spans come from the ev* values read through FnRtnColValue, not from
            ' dsFlds tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")


            Dim rowCUS_tCusMst, rowCUS_tShrAcctMst, rowCUS_tAcctCharges, rowCUS_tMemTypes, rowCUS_tMemSubmittedId, rowCUS_tGeneral, rowCUS_tDependentDetl As DataRow
            Dim rowTBLCONTROL As DataRow
            ' A DataRowCollection indexer throws when the collection is empty, so the blank row
            ' added here lets Rows(0) below succeed on a fresh dataset.
            If (dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0) Then
                rowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(rowCUS_tCusMst)
            End If
            rowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").Rows(0)
            ' FnChkDBNull with "String" turns each cell into text before it reaches a control.
            ' Every copy in this method goes through it.
            DTXTBrId.Text = FnChkDBNull(rowCUS_tCusMst("DBrId"), "String")
            ' The edit boxes are cast to TextBox to reach Text. A control of another type would
            ' raise InvalidCastException here.
            CType(TXTBrId, TextBox).Text = FnChkDBNull(rowCUS_tCusMst("BrId"), "String")
            DTXTCusID.Text = FnChkDBNull(rowCUS_tCusMst("DCusID"), "String")
            CType(TXTCusID, TextBox).Text = FnChkDBNull(rowCUS_tCusMst("CusID"), "String")
            CType(TXTMemLName, TextBox).Text = FnChkDBNull(rowCUS_tCusMst("MemLName"), "String")
            CType(TXTMobNo, TextBox).Text = FnChkDBNull(rowCUS_tCusMst("MobNo"), "String")
            ' CheckSum and SNo have no visible control. They are kept in hidden fields so they
            ' come back with the form on postback.
            HDNCheckSum.Value = FnChkDBNull(rowCUS_tCusMst("CheckSum"), "String")
            HDNSNo.Value = FnChkDBNull(rowCUS_tCusMst("SNo"), "String")
            ' Clearing the variable only drops the local reference. The row itself stays in the
            ' table.
            rowCUS_tCusMst = Nothing
            ' TBLCONTROL holds page-level values, such as address, business date, menu and
            ' operating branch. Each value goes to a hidden field.
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                rowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowTBLCONTROL)
            End If
            rowTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            HDNAddressHdn.Value = FnChkDBNull(rowTBLCONTROL("Address"), "String")
            HDNBusnsDate.Value = FnChkDBNull(rowTBLCONTROL("BusnsDate"), "String")
            HDNMnuID.Value = FnChkDBNull(rowTBLCONTROL("MnuID"), "String")
            HDNScrMVal.Value = FnChkDBNull(rowTBLCONTROL("ScrMVal"), "String")
            HDNOprBrId.Value = FnChkDBNull(rowTBLCONTROL("OprBrId"), "String")
            HDNAddressRdOnly.Value = FnChkDBNull(rowTBLCONTROL("AddressRdOnly"), "String")
            HDNImageHdn.Value = FnChkDBNull(rowTBLCONTROL("ImageHdn"), "String")
            HDNNewCusID.Value = FnChkDBNull(rowTBLCONTROL("NewCusID"), "String")
            HDNAutoNum.Value = FnChkDBNull(rowTBLCONTROL("AutoNum"), "String")
            HDNShrType.Value = FnChkDBNull(rowTBLCONTROL("ShrType"), "String")
            HDNConstypeHdn.Value = FnChkDBNull(rowTBLCONTROL("ConstypeHdn"), "String")
            rowTBLCONTROL = Nothing
            ' From here through CUS_tDependentDetl, no column is copied to a control. The only
            ' effect is that each of these tables ends up holding at least one row.
            If (dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0) Then
                rowCUS_tShrAcctMst = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(rowCUS_tShrAcctMst)
            End If
            rowCUS_tShrAcctMst = dsFlds.Tables("CUS_tShrAcctMst").Rows(0)


            rowCUS_tShrAcctMst = Nothing
            If (dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0) Then
                rowCUS_tAcctCharges = dsFlds.Tables("CUS_tAcctCharges").NewRow()
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(rowCUS_tAcctCharges)
            End If
            rowCUS_tAcctCharges = dsFlds.Tables("CUS_tAcctCharges").Rows(0)

            rowCUS_tAcctCharges = Nothing
            If (dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0) Then
                rowCUS_tMemTypes = dsFlds.Tables("CUS_tMemTypes").NewRow()
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(rowCUS_tMemTypes)
            End If
            rowCUS_tMemTypes = dsFlds.Tables("CUS_tMemTypes").Rows(0)

            rowCUS_tMemTypes = Nothing
            If (dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0) Then
                rowCUS_tMemSubmittedId = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(rowCUS_tMemSubmittedId)
            End If
            rowCUS_tMemSubmittedId = dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)

            rowCUS_tMemSubmittedId = Nothing
            If (dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0) Then
                rowCUS_tGeneral = dsFlds.Tables("CUS_tGeneral").NewRow()
                dsFlds.Tables("CUS_tGeneral").Rows.Add(rowCUS_tGeneral)
            End If
            rowCUS_tGeneral = dsFlds.Tables("CUS_tGeneral").Rows(0)

            rowCUS_tGeneral = Nothing
            If (dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0) Then
                rowCUS_tDependentDetl = dsFlds.Tables("CUS_tDependentDetl").NewRow()
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(rowCUS_tDependentDetl)
            End If
            rowCUS_tDependentDetl = dsFlds.Tables("CUS_tDependentDetl").Rows(0)

            rowCUS_tDependentDetl = Nothing
            Dim rowTBLCONTROLDEF As DataRow
            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                rowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowTBLCONTROLDEF)
            End If
            ' TBLCONTROLDEF holds the remaining hidden values, including URL and the DisableAll
            ' and DynTlBrChange values, which are stored as text here.
            rowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(rowTBLCONTROLDEF("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(rowTBLCONTROLDEF("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(rowTBLCONTROLDEF("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(rowTBLCONTROLDEF("DisableAll"), "String")
            rowTBLCONTROLDEF = Nothing
            ' rowTBLOMTASK is declared inside the If, so it exists only when the table was empty.
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                Dim rowTBLOMTASK As DataRow
                rowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowTBLOMTASK)
            End If
            ' FnGetOMTaskGroup receives dsFlds only after every table above holds a row.
            FnGetOMTaskGroup(dsFlds)
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, so the
            ' caller sees the failure unchanged.
            Throw
        End Try
    End Function
    Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the non-key controls. TXTBrId, TXTMobNo, HDNBusnsDate and HDNOprBrId keep their
    ''' values. The customer ID is cleared separately by FnClearKeyCtls.
    ''' </summary>
    Function FnClearCtls()
        Try
            CType(TXTMemLName, TextBox).Text = ""
            HDNCheckSum.Value = ""
            HDNSNo.Value = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAddressHdn.Value = ""
            HDNAddressRdOnly.Value = ""
            HDNImageHdn.Value = ""
            HDNNewCusID.Value = ""
            HDNAutoNum.Value = ""
            HDNShrType.Value = ""
            HDNConstypeHdn.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears both the display and the edit copy of the customer ID. The branch box is left filled,
    ''' so a new lookup can keep the same branch.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTCusID.Text = ""
            CType(TXTCusID, TextBox).Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnFocusToFirstCtl()
        Try
            If (IsChildPage) Then
            Else
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The key boxes are cast to WebControl to reach Enabled. FnShowNonKeyFlds passes the opposite
    ''' of its non-key flag here.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CType(TXTBrId, WebControl).Enabled = Enabled
            CType(TXTCusID, WebControl).Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Toggles the two finder elements, which are separate from the key text boxes. Disabled is the
    ''' inverse of Enabled. For example, Enabled=False gives Disabled=True and class "finddisabled".
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrId.Disabled = Not (Enabled)
            TTFTXTCusID.Disabled = Not (Enabled)
            ' Removing the existing Class first means each element carries only the single class
            ' value set below.
            TTFTXTBrId.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrId.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrId.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies one cell into Hdnxml only when SetXml is True. When it is False, nothing happens. The
    ''' table named by TableName must already hold a row, because this method does not add one.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' The cell is assigned as stored, without the FnChkDBNull conversion used in
                ' FnRetriveFromDs.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the first row of each table. It adds blank rows the same way FnRetriveFromDs does, so
    ''' clearing an unfilled dataset still leaves one empty row per table.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim rowCUS_tCusMst, rowCUS_tShrAcctMst, rowCUS_tAcctCharges, rowCUS_tMemTypes, rowCUS_tMemSubmittedId, rowCUS_tGeneral, rowCUS_tDependentDetl As DataRow
            Dim rowTBLCONTROL As DataRow
            If (dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0) Then
                rowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(rowCUS_tCusMst)
            End If
            rowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").Rows(0)
            rowCUS_tCusMst("DBrId") = ""
            rowCUS_tCusMst("BrId") = ""
            rowCUS_tCusMst("DCusID") = ""
            rowCUS_tCusMst("CusID") = ""
            rowCUS_tCusMst("TitleShrtDescr") = ""
            rowCUS_tCusMst("Initial") = ""
            rowCUS_tCusMst("MemLName") = ""
            rowCUS_tCusMst("DConstCode") = ""
            rowCUS_tCusMst("ConstCode") = ""
            rowCUS_tCusMst("DOB") = ""
            rowCUS_tCusMst("ExemptedFrom") = ""
            rowCUS_tCusMst("ExemptedTo") = ""
            rowCUS_tCusMst("Gender") = ""
            rowCUS_tCusMst("CheckSum") = ""
            rowCUS_tCusMst("SNo") = ""
            rowCUS_tCusMst("GradeLevel") = ""
            rowCUS_tCusMst("CustomerType") = ""
            rowCUS_tCusMst("DIntroBrID") = ""
            rowCUS_tCusMst("IntroBrID") = ""
            rowCUS_tCusMst("DIntroducerID") = ""
            rowCUS_tCusMst("IntroducerID") = ""
            rowCUS_tCusMst("GSTFlag") = ""
            rowCUS_tCusMst("RelatedPar") = ""
            rowCUS_tCusMst("IncTaxReq") = ""
            rowCUS_tCusMst("Discount") = ""
            rowCUS_tCusMst("GSTNo") = ""
            rowCUS_tCusMst("PanNo") = ""
            rowCUS_tCusMst("Education") = ""
            rowCUS_tCusMst("Occupation") = ""
            rowCUS_tCusMst("Proffession") = ""
            rowCUS_tCusMst("EmployedIn") = ""
            rowCUS_tCusMst("Grade") = ""
            ' YrsinService gets 0 where the other columns get empty strings. The grid record
            ' counts below are reset the same way.
            rowCUS_tCusMst("YrsinService") = 0
            rowCUS_tCusMst("EmployersName") = ""
            rowCUS_tCusMst("AnnualIncome") = ""
            rowCUS_tCusMst("Headofthefamily") = ""
            rowCUS_tCusMst("WhetherStaff") = ""
            rowCUS_tCusMst("DEmpId") = ""
            rowCUS_tCusMst("EmpId") = ""
            rowCUS_tCusMst("MaritalStatus") = ""
            rowCUS_tCusMst("SurType") = ""
            rowCUS_tCusMst("MemFatHusLName") = ""
            rowCUS_tCusMst("Remarks") = ""
            rowCUS_tCusMst = Nothing
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                rowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowTBLCONTROL)
            End If
            rowTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            rowTBLCONTROL("Address") = ""
            rowTBLCONTROL("BusnsDate") = ""
            rowTBLCONTROL("MnuID") = ""
            rowTBLCONTROL("ScrMVal") = ""
            rowTBLCONTROL("OprBrId") = ""
            rowTBLCONTROL("AddressRdOnly") = ""
            rowTBLCONTROL("ImageHdn") = ""
            rowTBLCONTROL("NewCusID") = ""
            rowTBLCONTROL("AutoNum") = ""
            rowTBLCONTROL("AcctCharge") = ""
            rowTBLCONTROL("ShrType") = ""
            rowTBLCONTROL("ConstypeHdn") = ""
            rowTBLCONTROL = Nothing
            If (dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0) Then
                rowCUS_tShrAcctMst = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(rowCUS_tShrAcctMst)
            End If
            rowCUS_tShrAcctMst = dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
            rowCUS_tShrAcctMst("AltID") = ""
            rowCUS_tShrAcctMst("DPrdID") = ""
            rowCUS_tShrAcctMst("PrdID") = ""
            rowCUS_tShrAcctMst("AcctID") = ""
            rowCUS_tShrAcctMst("WhetherRepatriate") = ""
            rowCUS_tShrAcctMst("RepatriateCountry") = ""
            rowCUS_tShrAcctMst("DtOfLeaving") = ""
            rowCUS_tShrAcctMst("DtOfLandingIndia") = ""
            rowCUS_tShrAcctMst("PlaceOfLanding") = ""
            rowCUS_tShrAcctMst("AcctCyID") = ""
            rowCUS_tShrAcctMst("DConstituent") = ""
            rowCUS_tShrAcctMst("Constituent") = ""
            rowCUS_tShrAcctMst = Nothing
            If (dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0) Then
                rowCUS_tAcctCharges = dsFlds.Tables("CUS_tAcctCharges").NewRow()
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(rowCUS_tAcctCharges)
            End If
            rowCUS_tAcctCharges = dsFlds.Tables("CUS_tAcctCharges").Rows(0)
            rowCUS_tAcctCharges("ChargeId") = ""
            rowCUS_tAcctCharges = Nothing
            If (dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0) Then
                rowCUS_tMemTypes = dsFlds.Tables("CUS_tMemTypes").NewRow()
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(rowCUS_tMemTypes)
            End If
            rowCUS_tMemTypes = dsFlds.Tables("CUS_tMemTypes").Rows(0)
            ' The four Description_* columns hold the CUS_tMemTypes grid state: grid XML, totals
            ' XML, deleted rows and record count. Resetting all four together leaves that grid
            ' with no rows and a count of 0.
            rowCUS_tMemTypes("Description_GrdXml") = ""
            rowCUS_tMemTypes("Description_TotXml") = ""
            rowCUS_tMemTypes("Description_DelRows") = ""
            rowCUS_tMemTypes("Description_GridRecCnt") = 0
            rowCUS_tMemTypes = Nothing
            If (dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0) Then
                rowCUS_tMemSubmittedId = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(rowCUS_tMemSubmittedId)
            End If
            rowCUS_tMemSubmittedId = dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
            rowCUS_tMemSubmittedId("DIdShrtDescr") = ""
            rowCUS_tMemSubmittedId("IdShrtDescr") = ""
            rowCUS_tMemSubmittedId("IdNo") = ""
            rowCUS_tMemSubmittedId = Nothing
            If (dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0) Then
                rowCUS_tGeneral = dsFlds.Tables("CUS_tGeneral").NewRow()
                dsFlds.Tables("CUS_tGeneral").Rows.Add(rowCUS_tGeneral)
            End If
            rowCUS_tGeneral = dsFlds.Tables("CUS_tGeneral").Rows(0)
            ' The same four-part grid reset, applied to the Detail_* columns of CUS_tGeneral.
            rowCUS_tGeneral("Detail_GrdXml") = ""
            rowCUS_tGeneral("Detail_TotXml") = ""
            rowCUS_tGeneral("Detail_DelRows") = ""
            rowCUS_tGeneral("Detail_GridRecCnt") = 0
            rowCUS_tGeneral = Nothing
            If (dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0) Then
                rowCUS_tDependentDetl = dsFlds.Tables("CUS_tDependentDetl").NewRow()
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(rowCUS_tDependentDetl)
            End If
            rowCUS_tDependentDetl = dsFlds.Tables("CUS_tDependentDetl").Rows(0)
            rowCUS_tDependentDetl("Title") = ""
            ' This table's initial column carries a table suffix, which keeps it apart from the
            ' Initial column of CUS_tCusMst.
            rowCUS_tDependentDetl("Initial_CUS_tDependentDetl") = ""
            rowCUS_tDependentDetl("DepndLName") = ""
            rowCUS_tDependentDetl("DepndReln") = ""
            rowCUS_tDependentDetl("DepndDOB") = ""
            rowCUS_tDependentDetl = Nothing
            Dim rowTBLCONTROLDEF As DataRow
            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                rowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowTBLCONTROLDEF)
            End If
            rowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            rowTBLCONTROLDEF("HDU_PK_ID") = ""
            rowTBLCONTROLDEF("URL") = ""
            rowTBLCONTROLDEF("DynTlBrChange") = ""
            rowTBLCONTROLDEF("DisableAll") = ""
            rowTBLCONTROLDEF = Nothing
            ' The TBLOMTASK row is only created here, not blanked column by column. Clearing its
            ' content is left to ProcClearOMTaskDS.
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                Dim rowTBLOMTASK As DataRow
                rowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowTBLOMTASK)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function makes non key fields enable or Disable
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        ' Key and non-key controls are always set opposite to each other. For example,
        ' ShwNonKeyflds=True on a page that is not a child page enables the non-key controls,
        ' disables TXTBrId and TXTCusID, marks the finders "finddisabled", and focuses the first
        ' non-key control.
        Try
            ' On a child page, all four parent-form groups are disabled whatever the flag, and
            ' only this page's own controls follow ShwNonKeyflds.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls((ShwNonKeyflds))
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' IsSetFocus defaults to True. When it is False, focus is left wherever it was.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to TXTBrId only when that box is enabled, whether or not the page is a child
    ''' page. Otherwise no focus is set.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If CType(TXTBrId, WebControl).Enabled Then
                    SetFocus("TXTBrId")
                End If
            Else
                If CType(TXTBrId, WebControl).Enabled Then
                    SetFocus("TXTBrId")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Save round trip. FnAssignToDataset first copies the controls into dsFlds, so the serialized
    ''' message carries what the user typed.
    ''' </summary>
    Function FnExecuteValues()
        Try
            Dim strarry() As String
            FnAssignToDataset()
            ' The third argument is False on each evDateTime stamp in this file.
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            ' FnSetToDB returns a string array. Element 0 becomes this method's return value, and
            ' element 1 is the reply XML merged back below.
            strarry = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply is merged into the same dsFlds, so after this line the dataset holds the
            ' server's values, including any evTaskName.
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strarry(0)
            ' FnExecuteTask must run after the merge, because it reads evTaskName from the reply
            ' just merged.
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Takes exactly the same path as FnExecuteValues, including the FnSetToDB call. Only the
    ''' returned value's name differs.
    ''' </summary>
    Function FnPrintValues()
        Try
            Dim strarry() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            strarry = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strarry(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The same round trip as FnExecuteValues, but through FnCallFrmUIEvent, which also receives
    ''' the control name and event name that raised it.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strarry() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            strarry = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strarry(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset. dsFlds is sent as it
    ''' stands, not refreshed from the controls.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            Dim strarry() As String
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            strarry = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strarry(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a "|"-separated task list. When FnName is set, it builds one JavaScript call per
    ''' item; for example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". When FnName is empty, it runs
    ''' FnExeCuteServerTasks on each item and builds no string, so the result is Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim StrArr() As String
            ' When Value is an empty string, Split returns one empty item. FnExecuteTask never
            ' passes an empty list, though.
            StrArr = Split(Value, "|")
            ' count is the last index, so the loop's inclusive upper bound visits every item
            ' exactly once.
            Dim count As Integer = StrArr.Length - 1
            Dim i As Integer
            For i = 0 To count

                If FnName <> "" Then

                    ' The function's return variable starts as Nothing. VB string concatenation
                    ' treats Nothing as "", so the first append needs no initialization.
                    FnSplitTaskGrp += FnName + "('" + StrArr(i) + "');"
                Else

                    FnExeCuteServerTasks(StrArr(i))

                End If

            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns evTaskName into client script and server-side task runs. It stores the task list in
    ''' ViewState first, so the list is kept with the page state across postbacks. The function
    ''' never assigns a result, so it returns Nothing.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strJS As String
            ' In VB, a missing ViewState entry compares equal to "", so both a missing and an
            ' empty task list skip all task work.
            If ViewState("ScrTaskName") <> "" Then
                strJS = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' ASP.NET keeps only the first startup script registered under a given key. The
                ' two keys let an IsFromPB call and a normal call each register their own script
                ' in the same request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strJS)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strJS)
                End If
                ' The same list is split a second time with no function name. That runs each task
                ' on the server now, while the script above runs the same names in the browser
                ' once the page loads.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage runs only after the server tasks, so it sees any values
                ' those tasks changed.
                AsgnEntColintoStorage()
            End If


        Catch ex As Exception
            Throw
        End Try
    End Function



End Class
