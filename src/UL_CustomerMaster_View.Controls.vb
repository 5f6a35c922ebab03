' Fills, clears, enables and focuses the customer view page's controls using the page-level
' DataSet dsFlds. FnRetriveFromDs visits a fixed list of tables in order, makes sure each has at
' least one row by appending a blank one, and copies row 0's columns into labels, hidden fields, a
' checkbox list and two grids. FnClearCtls and FnClearKeyCtls reset mostly the same controls to
' empty, and FnEnableCtls switches the editable ones on or off together. The parent-form hooks
' have empty bodies. Every method catches any exception and rethrows it, so the caller decides how
' to report failures.
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Linq

Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports OM_CustInfo.CustomerMasterNameSpaceEntry
Imports TTUtils.CultureInfoClass

Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies dsFlds into the controls and changes dsFlds along the way by adding a blank row to
    ''' any empty table it reads. Every table it names must exist in dsFlds. DataTableCollection
    ''' returns Nothing for an unknown name, so the next .Rows access would raise a
    ''' NullReferenceException. The Function has no return type and no Return, so callers get
    ''' Nothing.
    ''' </summary>
    Function FnRetriveFromDs()
        Try

            ' The four record-status spans take their values from FnRtnColValue, not from a table
            ' row, so they come before any table handling.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            'CUS_tCusMst : Start
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                ' Adds an empty row so that Rows(0) below never fails on an empty table. The new
                ' row's columns hold DBNull or column defaults, which is why every read goes
                ' through FnChkDBNull.
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            End If

            ' Only the first row is shown. Any further rows in CUS_tCusMst are ignored by this
            ' page.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                ' Columns starting with D are kept apart from their plain partners (DBrId/BrId,
                ' DCusID/CusID and so on), and each one is written to its own control.
                DTXTBrId.Text = FnChkDBNull(.Item("DBrId"), "String")
                ' TXTBrId is cast to TextBox before .Text is set. If the control is not a TextBox,
                ' the cast throws InvalidCastException, which the Catch block rethrows.
                CType(TXTBrId, TextBox).Text = FnChkDBNull(.Item("BrId"), "String")
                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                CType(TXTCusID, TextBox).Text = FnChkDBNull(.Item("CusID"), "String")
                VLBTitleShrtDescr.Text = FnChkDBNull(.Item("TitleShrtDescr"), "String")
                VLBInitial.Text = FnChkDBNull(.Item("Initial"), "String")
                VLBMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")
                DVLBConstCode.Text = FnChkDBNull(.Item("DConstCode"), "String")
                VLBConstCode.Text = FnChkDBNull(.Item("ConstCode"), "String")
                VLBDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                VLBGender.Text = FnChkDBNull(.Item("Gender"), "String")
                ' CheckSum and SNo go into hidden fields rather than visible labels, so they stay
                ' on the page with the record without being shown.
                HDNCheckSum.Value = FnChkDBNull(.Item("CheckSum"), "String")
                HDNSNo.Value = FnChkDBNull(.Item("SNo"), "String")
                VLBGradeLevel.Text = FnChkDBNull(.Item("GradeLevel"), "String")
                VLBCustomerType.Text = FnChkDBNull(.Item("CustomerType"), "String")
                ' Remarks is run through objEncoder.Decode before it goes into the multi-line
                ' control, so the stored text and the displayed text can differ.
                MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))
                VLBMaritalStatus.Text = FnChkDBNull(.Item("MaritalStatus"), "String")
                VLBSurType.Text = FnChkDBNull(.Item("SurType"), "String")
                VLBMemFatHusLName.Text = FnChkDBNull(.Item("MemFatHusLName"), "String")
                DVLBIntroducerID.Text = FnChkDBNull(.Item("DIntroducerID"), "String")
                VLBIntroducerID.Text = FnChkDBNull(.Item("IntroducerID"), "String")
                VLBIntroBrID.Text = FnChkDBNull(.Item("IntroBrID"), "String")
                VLBIncTaxReq.Text = FnChkDBNull(.Item("IncTaxReq"), "String")
                VLBPanNo.Text = FnChkDBNull(.Item("PanNo"), "String")
                VLBEducation.Text = FnChkDBNull(.Item("Education"), "String")
                VLBOccupation.Text = FnChkDBNull(.Item("Occupation"), "String")
                VLBProffession.Text = FnChkDBNull(.Item("Proffession"), "String")
                VLBEmployedIn.Text = FnChkDBNull(.Item("EmployedIn"), "String")
                VLBGrade.Text = FnChkDBNull(.Item("Grade"), "String")
                VLBYrsinService.Text = FnChkDBNull(.Item("YrsinService"), "String")
                VLBEmployersName.Text = FnChkDBNull(.Item("EmployersName"), "String")
                VLBAnnualIncome.Text = FnChkDBNull(.Item("AnnualIncome"), "String")
                VLBHeadofthefamily.Text = FnChkDBNull(.Item("Headofthefamily"), "String")
                VLBWhetherStaff.Text = FnChkDBNull(.Item("WhetherStaff"), "String")
                DVLBEmpId.Text = FnChkDBNull(.Item("DEmpId"), "String")
                VLBEmpId.Text = FnChkDBNull(.Item("EmpId"), "String")
            End With
            'CUS_tCusMst : End

            'TBLCONTROL : Start
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' TBLCONTROL holds page-state values rather than customer data, and every one of
                ' them goes into a hidden field.
                HDNAddressHdn.Value = FnChkDBNull(.Item("Address"), "String")
                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")
                HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")
                HDNOprBrId.Value = FnChkDBNull(.Item("OprBrId"), "String")
                HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
                HDNImageHdn.Value = FnChkDBNull(.Item("ImageHdn"), "String")
                HDNNewCusID.Value = FnChkDBNull(.Item("NewCusID"), "String")
                HDNAutoNum.Value = FnChkDBNull(.Item("AutoNum"), "String")
                ' HDNAcctCharge is filled here, before the CUS_tAcctCharges section. This order
                ' matters because FnSetToChkLst is given this hidden field at the next step, so it
                ' already holds the AcctCharge value.
                HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")
                HDNShrType.Value = FnChkDBNull(.Item("ShrType"), "String")
                HDNConstypeHdn.Value = FnChkDBNull(.Item("ConstypeHdn"), "String")
            End With
            'TBLCONTROL : End


            'CUS_tAcctCharges : Start
            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tAcctCharges").NewRow
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(dr)
            End If

            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)
                ' The ChargeId string and the HDNAcctCharge hidden field are both passed to
                ' FnSetToChkLst, which sets the checkbox list from them. No other line in this
                ' method touches CKLChargeId.
                FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)
            End With
            'CUS_tAcctCharges : End


            'CUS_tShrAcctMst : Start
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tShrAcctMst").NewRow
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(dr)
            End If

            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
                VLBAltID.Text = FnChkDBNull(.Item("AltID"), "String")
                DVLBPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                VLBPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                VLBAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                VLBWhetherRepatriate.Text = FnChkDBNull(.Item("WhetherRepatriate"), "String")
                VLBRepatriateCountry.Text = FnChkDBNull(.Item("RepatriateCountry"), "String")
                VLBDtOfLeaving.Text = FnChkDBNull(.Item("DtOfLeaving"), "String")
                VLBDtOfLandingIndia.Text = FnChkDBNull(.Item("DtOfLandingIndia"), "String")
                VLBPlaceOfLanding.Text = FnChkDBNull(.Item("PlaceOfLanding"), "String")
                VLBAcctCyID.Text = FnChkDBNull(.Item("AcctCyID"), "String")
                DVLBConstituent.Text = FnChkDBNull(.Item("DConstituent"), "String")
                VLBConstituent.Text = FnChkDBNull(.Item("Constituent"), "String")
            End With
            'CUS_tShrAcctMst : End


            'CUS_tMemTypes : Start
            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tMemTypes").NewRow
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(dr)
            End If

            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
                ' Each grid is restored from four columns that share one prefix: grid XML, totals
                ' XML, deleted rows and record count. The count is read with type name "Int32"
                ' while the other three are read as strings.
                GRDDescription.GetGridXml = FnChkDBNull(.Item("Description_GrdXml"), "String")
                GRDDescription.GetTotXml = FnChkDBNull(.Item("Description_TotXml"), "String")
                GRDDescription.GetDelRows = FnChkDBNull(.Item("Description_DelRows"), "String")
                GRDDescription.GetRecCnt = FnChkDBNull(.Item("Description_GridRecCnt"), "Int32")
            End With
            'CUS_tMemTypes : End


            'CUS_tMemSubmittedId : Start
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(dr)
            End If

            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
                DVLBIdShrtDescr.Text = FnChkDBNull(.Item("DIdShrtDescr"), "String")
                VLBIdShrtDescr.Text = FnChkDBNull(.Item("IdShrtDescr"), "String")
                VLBIdNo.Text = FnChkDBNull(.Item("IdNo"), "String")
            End With
            'CUS_tMemSubmittedId : End


            'CUS_tGeneral : Start
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tGeneral").NewRow
                dsFlds.Tables("CUS_tGeneral").Rows.Add(dr)
            End If

            With dsFlds.Tables("CUS_tGeneral").Rows(0)
                ' GRDDetail uses the same four-part pattern as GRDDescription, with column names
                ' starting with Detail_.
                GRDDetail.GetGridXml = FnChkDBNull(.Item("Detail_GrdXml"), "String")
                GRDDetail.GetTotXml = FnChkDBNull(.Item("Detail_TotXml"), "String")
                GRDDetail.GetDelRows = FnChkDBNull(.Item("Detail_DelRows"), "String")
                GRDDetail.GetRecCnt = FnChkDBNull(.Item("Detail_GridRecCnt"), "Int32")
            End With
            'CUS_tGeneral : End


            'CUS_tDependentDetl : Start
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tDependentDetl").NewRow
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(dr)
            End If

            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
                VLBTitle.Text = FnChkDBNull(.Item("Title"), "String")
                ' This column carries a table suffix so that it does not clash with the Initial
                ' column already read from CUS_tCusMst.
                VLBInitial_CUS_tDependentDetl.Text = FnChkDBNull(.Item("Initial_CUS_tDependentDetl"), "String")
                VLBDepndLName.Text = FnChkDBNull(.Item("DepndLName"), "String")
                VLBDepndReln.Text = FnChkDBNull(.Item("DepndReln"), "String")
                VLBDepndDOB.Text = FnChkDBNull(.Item("DepndDOB"), "String")
            End With
            'CUS_tDependentDetl : End


            ' Audit Trail track 

            'TBLCONTROLDEF : Start
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' TBLCONTROLDEF values, including the audit key and DisableAll, go only into
                ' hidden fields. This method does not act on them.
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")

            End With
            'TBLCONTROLDEF : End

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ' TBLOMTASK gets a guaranteed row but no control reads it here. The row has to
                ' exist before FnGetOMTaskGroup is given the whole dsFlds, which is why that call
                ' comes last.
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            FnGetOMTaskGroup(dsFlds)

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, unlike Throw
            ' ex.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Hook for parent-form controls. The Try block is empty, so calling it has no effect.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Empties the data controls and the grids. It leaves alone the customer and branch key fields,
    ''' the business-date and operating-branch hidden fields, and the record-status spans, so those
    ''' keep their values after a clear.
    ''' </summary>
    Function FnClearCtls()
        Try
            VLBTitleShrtDescr.Text = ""
            VLBInitial.Text = ""
            VLBMemLName.Text = ""
            DVLBConstCode.Text = ""
            VLBConstCode.Text = ""
            VLBDOB.Text = ""
            VLBGender.Text = ""
            HDNCheckSum.Value = ""
            HDNSNo.Value = ""

            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAddressHdn.Value = ""
            HDNAddressRdOnly.Value = ""
            HDNImageHdn.Value = ""
            VLBGradeLevel.Text = ""
            HDNNewCusID.Value = ""
            HDNAutoNum.Value = ""
            VLBCustomerType.Text = ""
            ' ClearSelection unchecks every item but keeps the list's items. HDNAcctCharge is
            ' emptied right after, so the hidden field no longer holds the previous selection.
            CKLChargeId.ClearSelection()
            HDNAcctCharge.Value = ""
            VLBAltID.Text = ""
            DVLBPrdID.Text = ""
            VLBPrdID.Text = ""
            VLBAcctID.Text = ""
            VLBWhetherRepatriate.Text = ""
            VLBRepatriateCountry.Text = ""
            VLBDtOfLeaving.Text = ""
            VLBDtOfLandingIndia.Text = ""
            VLBPlaceOfLanding.Text = ""
            VLBAcctCyID.Text = ""
            DVLBConstituent.Text = ""
            VLBConstituent.Text = ""
            HDNShrType.Value = ""
            HDNConstypeHdn.Value = ""
            MULRemarks.Text = objEncoder.Decode("")
            VLBMaritalStatus.Text = ""
            VLBSurType.Text = ""
            VLBMemFatHusLName.Text = ""
            DVLBIntroducerID.Text = ""
            VLBIntroducerID.Text = ""
            VLBIntroBrID.Text = ""
            ' The grid is reset with ClearGrid rather than by blanking GetGridXml, GetTotXml,
            ' GetDelRows and GetRecCnt one by one, as FnRetriveFromDs sets them.
            GRDDescription.ClearGrid()
            DVLBIdShrtDescr.Text = ""
            VLBIdShrtDescr.Text = ""
            VLBIdNo.Text = ""
            VLBIncTaxReq.Text = ""
            VLBPanNo.Text = ""
            VLBEducation.Text = ""
            VLBOccupation.Text = ""
            VLBProffession.Text = ""
            VLBEmployedIn.Text = ""
            VLBGrade.Text = ""
            VLBYrsinService.Text = ""
            VLBEmployersName.Text = ""
            VLBAnnualIncome.Text = ""
            VLBHeadofthefamily.Text = ""
            VLBWhetherStaff.Text = ""
            DVLBEmpId.Text = ""
            VLBEmpId.Text = ""
            GRDDetail.ClearGrid()
            VLBTitle.Text = ""
            VLBInitial_CUS_tDependentDetl.Text = ""
            VLBDepndLName.Text = ""
            VLBDepndReln.Text = ""
            VLBDepndDOB.Text = ""


            ' Audit Trail track 

            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Hook for the parent form's key controls. Its body is empty.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the customer ID pair, meaning the display text box and the text box cast from
    ''' TXTCusID. The branch ID pair DTXTBrId/TXTBrId keeps its value.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTCusID.Text = ""
            CType(TXTCusID, TextBox).Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Moves focus to VLBTitleShrtDescr only when that control is enabled. Whether IsChildPage is
    ''' True or not, the steps are the same. SetFocus is given the control's ID string.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If VLBTitleShrtDescr.Enabled = True Then
                    SetFocus("VLBTitleShrtDescr")
                End If
            Else
                If VLBTitleShrtDescr.Enabled = True Then
                    SetFocus("VLBTitleShrtDescr")
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Hook for enabling parent-form controls. The Enabled argument is not used because the body is
    ''' empty.
    ''' </summary>
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets every editable control to the given state. The display-only D-prefixed labels, the
    ''' hidden fields, and the CusID and BrId key controls are not changed, so a view switched to
    ''' editable still shows its keys and display text as they were.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            VLBTitleShrtDescr.Enabled = Enabled
            VLBInitial.Enabled = Enabled
            VLBMemLName.Enabled = Enabled
            ' ADDAddress, both add-to-grid buttons and IMGImage are set through Disabled rather
            ' than Enabled, so they get Not Enabled. Passing True therefore sets Disabled to
            ' False.
            ADDAddress.Disabled = Not Enabled
            VLBConstCode.Enabled = Enabled
            VLBDOB.Enabled = Enabled
            VLBGender.Enabled = Enabled
            VLBGradeLevel.Enabled = Enabled
            VLBCustomerType.Enabled = Enabled
            CKLChargeId.Enabled = Enabled
            VLBAltID.Enabled = Enabled
            VLBPrdID.Enabled = Enabled
            VLBAcctID.Enabled = Enabled
            VLBWhetherRepatriate.Enabled = Enabled
            VLBRepatriateCountry.Enabled = Enabled
            VLBDtOfLeaving.Enabled = Enabled
            VLBDtOfLandingIndia.Enabled = Enabled
            VLBPlaceOfLanding.Enabled = Enabled
            VLBAcctCyID.Enabled = Enabled
            VLBConstituent.Enabled = Enabled
            MULRemarks.Enabled = Enabled
            VLBMaritalStatus.Enabled = Enabled
            VLBSurType.Enabled = Enabled
            VLBMemFatHusLName.Enabled = Enabled
            VLBIntroducerID.Enabled = Enabled
            VLBIntroBrID.Enabled = Enabled
            ' The grid's Enabled and its add button's Disabled are set as a pair. Keep them
            ' together when adding grids, or rows could still be added to a disabled grid.
            GRDDescription.Enabled = Enabled
            btnAddToGRDDescription.Disabled = Not Enabled
            VLBIdShrtDescr.Enabled = Enabled
            VLBIdNo.Enabled = Enabled
            VLBIncTaxReq.Enabled = Enabled
            VLBPanNo.Enabled = Enabled
            VLBEducation.Enabled = Enabled
            VLBOccupation.Enabled = Enabled
            VLBProffession.Enabled = Enabled
            VLBEmployedIn.Enabled = Enabled
            VLBGrade.Enabled = Enabled
            VLBYrsinService.Enabled = Enabled
            VLBEmployersName.Enabled = Enabled
            VLBAnnualIncome.Enabled = Enabled
            VLBHeadofthefamily.Enabled = Enabled
            VLBWhetherStaff.Enabled = Enabled
            VLBEmpId.Enabled = Enabled
            GRDDetail.Enabled = Enabled
            btnAddToGRDDetail.Disabled = Not Enabled
            VLBTitle.Enabled = Enabled
            VLBInitial_CUS_tDependentDetl.Enabled = Enabled
            VLBDepndLName.Enabled = Enabled
            VLBDepndReln.Enabled = Enabled
            VLBDepndDOB.Enabled = Enabled
            IMGImage.Disabled = Not Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Hook for enabling the parent form's buttons. It does nothing and returns Nothing, like the
    ''' other empty hooks.
    ''' </summary>
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try

    End Function


End Class
