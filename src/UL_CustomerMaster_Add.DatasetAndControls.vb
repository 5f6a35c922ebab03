' Copies the stored values of one customer record from the page's dataset dsFlds into the screen's
' controls. For each named table, FnRetriveFromDs reads row 0. If the table is empty, it first
' adds a blank row, so row 0 always exists. Each column value goes through FnChkDBNull with a
' target type name before it reaches a text box, a list selection, a hidden field, a check list or
' a grid control. Every table it names must already exist in dsFlds, because each lookup is by
' name. The method ends by handing the whole dataset to FnGetOMTaskGroup, once every table it
' touched holds at least one row.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.Script.Serialization
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

#Region "Functions"

    ''' <summary>
    ''' Has no return type and no Return statement, so it is called only for its effect on the
    ''' controls and returns Nothing. The blocks run in a fixed order, and the hidden field filled
    ''' from TBLCONTROL is read again later by the CUS_tAcctCharges block.
    ''' </summary>
    Function FnRetriveFromDs()
        ' The Catch only rethrows, keeping the stack trace. A failure partway through therefore
        ' leaves the controls set so far holding their new values, while the rest keep their
        ' earlier ones.
        Try

            '***Start***'EVENTRECSTATUS
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            '***End***'EVENTRECSTATUS

            '***Start***'EVENTMODIFIEDREC
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")

            '***End***'EVENTMODIFIEDREC

            '***Start***'EVENTUSERNAME
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")

            '***End***'EVENTUSERNAME

            '***Start***'EVENTDATETIME
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            '***End***'EVENTDATETIME

            '****Start****' TABLE NAME ::  CUS_TCUSMST
            Dim dtrCUS_TCUSMST As DataRow
            ' An empty table gets a new blank row so that Rows(0) below can be read. The row is
            ' added to dsFlds itself, so it stays in the dataset after this method returns. Its
            ' columns hold DBNull or their column defaults.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                dtrCUS_TCUSMST = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dtrCUS_TCUSMST)
            End If
            ' Only the first row is read. Any further rows in CUS_tCusMst have no effect on the
            ' screen.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                DTXTBrId.Text = FnChkDBNull(.Item("DBrId"), "String")

                TXTBrId.Text = FnChkDBNull(.Item("BrId"), "String")

                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")

                TXTCusID.Text = FnChkDBNull(.Item("CusID"), "String")

                ' Each list is cleared before one item is marked. This keeps exactly one item
                ' selected rather than adding to a selection left from an earlier load.
                CBOTitleShrtDescr.ClearSelection()
                ' FindByValue matches on the item's Value, not its display text. The stored
                ' TitleShrtDescr must equal one item's Value, because a missing match returns
                ' Nothing and setting Selected on it throws.
                CBOTitleShrtDescr.Items.FindByValue(FnChkDBNull(.Item("TitleShrtDescr"), "String")).Selected = True

                TXTInitial.Text = FnChkDBNull(.Item("Initial"), "String")

                TXTMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")

                DTXTConstCode.Text = FnChkDBNull(.Item("DConstCode"), "String")

                TXTConstCode.Text = FnChkDBNull(.Item("ConstCode"), "String")

                ' A stored date that comes back as the exact string "01-01-1900" is shown as an
                ' empty box. The test is a plain string comparison, so the same date in another
                ' format, such as "1900-01-01", would be displayed as is.
                If FnChkDBNull(.Item("DOB"), "String") = "01-01-1900" Then
                    TTDDOB.Text = ""
                Else
                    TTDDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                End If

                TTDExpemFr.Text = FnChkDBNull(.Item("ExemptedFrom"), "String")

                TTDExpemto.Text = FnChkDBNull(.Item("ExemptedTo"), "String")

                CBOGender.ClearSelection()
                CBOGender.Items.FindByValue(FnChkDBNull(.Item("Gender"), "String")).Selected = True

                HDNCheckSum.Value = FnChkDBNull(.Item("CheckSum"), "String")

                HDNSNo.Value = FnChkDBNull(.Item("SNo"), "String")

                CBOGradeLevel.ClearSelection()
                CBOGradeLevel.Items.FindByValue(FnChkDBNull(.Item("GradeLevel"), "String")).Selected = True

                CBOCustomerType.ClearSelection()
                CBOCustomerType.Items.FindByValue(FnChkDBNull(.Item("CustomerType"), "String")).Selected = True

                DTXTIntroBrID.Text = FnChkDBNull(.Item("DIntroBrID"), "String")

                TXTIntroBrID.Text = FnChkDBNull(.Item("IntroBrID"), "String")

                DTXTIntroducerID.Text = FnChkDBNull(.Item("DIntroducerID"), "String")

                TXTIntroducerID.Text = FnChkDBNull(.Item("IntroducerID"), "String")

                CBOGSTFlag.ClearSelection()
                ' GSTFlag is chosen through the list's Text property, which selects by item Value,
                ' instead of through FindByValue as most other lists are. RelatedPar below works
                ' the same way.
                CBOGSTFlag.Text = FnChkDBNull(.Item("GSTFlag"), "String")

                CBORelapar.ClearSelection()
                CBORelapar.Text = FnChkDBNull(.Item("RelatedPar"), "String")

                CBOIncTaxReq.ClearSelection()
                CBOIncTaxReq.Items.FindByValue(FnChkDBNull(.Item("IncTaxReq"), "String")).Selected = True

                TXTDisco.Text = FnChkDBNull(.Item("Discount"), "String")

                TXTGSTNo.Text = FnChkDBNull(.Item("GSTNo"), "String")

                TXTPanNo.Text = FnChkDBNull(.Item("PanNo"), "String")

                CBOEducation.ClearSelection()
                CBOEducation.Items.FindByValue(FnChkDBNull(.Item("Education"), "String")).Selected = True

                CBOOccupation.ClearSelection()
                CBOOccupation.Items.FindByValue(FnChkDBNull(.Item("Occupation"), "String")).Selected = True

                CBOProffession.ClearSelection()
                CBOProffession.Items.FindByValue(FnChkDBNull(.Item("Proffession"), "String")).Selected = True

                CBOEmployedIn.ClearSelection()
                CBOEmployedIn.Items.FindByValue(FnChkDBNull(.Item("EmployedIn"), "String")).Selected = True

                CBOGrade.ClearSelection()
                CBOGrade.Items.FindByValue(FnChkDBNull(.Item("Grade"), "String")).Selected = True

                ' Years in service is the one value here passed with the type name "Double"; all
                ' other text boxes are passed "String".
                TTNYrsinService.Text = FnChkDBNull(.Item("YrsinService"), "Double")

                TXTEmployersName.Text = FnChkDBNull(.Item("EmployersName"), "String")

                CBOAnnualIncome.ClearSelection()
                CBOAnnualIncome.Items.FindByValue(FnChkDBNull(.Item("AnnualIncome"), "String")).Selected = True

                CBOHeadofthefamily.ClearSelection()
                CBOHeadofthefamily.Items.FindByValue(FnChkDBNull(.Item("Headofthefamily"), "String")).Selected = True

                CBOWhetherStaff.ClearSelection()
                CBOWhetherStaff.Items.FindByValue(FnChkDBNull(.Item("WhetherStaff"), "String")).Selected = True

                DTXTEmpId.Text = FnChkDBNull(.Item("DEmpId"), "String")

                TXTEmpId.Text = FnChkDBNull(.Item("EmpId"), "String")

                CBOMaritalStatus.ClearSelection()
                CBOMaritalStatus.Items.FindByValue(FnChkDBNull(.Item("MaritalStatus"), "String")).Selected = True

                CBOSurType.ClearSelection()
                CBOSurType.Items.FindByValue(FnChkDBNull(.Item("SurType"), "String")).Selected = True

                TXTMemFatHusLName.Text = FnChkDBNull(.Item("MemFatHusLName"), "String")
                '' END

                MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))
            End With
            '****End****' TABLE NAME ::  CUS_TCUSMST

            '****Start****' TABLE NAME ::  TBLCONTROL
            Dim dtrTBLCONTROL As DataRow
            ' TBLCONTROL feeds only hidden fields. Their values go out with the page and come back
            ' on postback, which carries screen state between requests.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtrTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtrTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNAddressHdn.Value = FnChkDBNull(.Item("Address"), "String")

                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")

                HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")

                HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")

                HDNOprBrId.Value = FnChkDBNull(.Item("OprBrId"), "String")

                HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")

                HDNImageHdn.Value = FnChkDBNull(.Item("ImageHdn"), "String")

                HDNNewCusID.Value = FnChkDBNull(.Item("NewCusID"), "String")

                HDNAutoNum.Value = FnChkDBNull(.Item("AutoNum"), "String")

                ' HDNAcctCharge is set here before the CUS_tAcctCharges block passes it to
                ' FnSetToChkLst. Moving that block above this one would hand FnSetToChkLst the
                ' field's earlier value.
                HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")

                HDNShrType.Value = FnChkDBNull(.Item("ShrType"), "String")

                HDNConstypeHdn.Value = FnChkDBNull(.Item("ConstypeHdn"), "String")

            End With
            '****End****' TABLE NAME ::  TBLCONTROL

            '****Start****' TABLE NAME ::  CUS_TSHRACCTMST
            Dim dtrCUS_TSHRACCTMST As DataRow
            ' The share account table follows the same rule: if it is empty, a blank row is added
            ' so that row 0 exists.
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                dtrCUS_TSHRACCTMST = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(dtrCUS_TSHRACCTMST)
            End If
            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)

                TXTAltID.Text = FnChkDBNull(.Item("AltID"), "String")

                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")

                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")

                ' The account ID goes to a label, so it is shown for reading only and is not an
                ' editable input on the page.
                LBLAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")

                CBOWhetherRepatriate.ClearSelection()
                CBOWhetherRepatriate.Items.FindByValue(FnChkDBNull(.Item("WhetherRepatriate"), "String")).Selected = True

                TXTRepatriateCountry.Text = FnChkDBNull(.Item("RepatriateCountry"), "String")

                TTDDtOfLeaving.Text = FnChkDBNull(.Item("DtOfLeaving"), "String")

                TTDDtOfLandingIndia.Text = FnChkDBNull(.Item("DtOfLandingIndia"), "String")

                TXTPlaceOfLanding.Text = FnChkDBNull(.Item("PlaceOfLanding"), "String")

                CBOAcctCyID.ClearSelection()
                ' Unlike the other lists, the currency list is checked first. If the stored
                ' AcctCyID matches no item, the list is left with nothing selected instead of
                ' throwing.
                If Not IsNothing(CBOAcctCyID.Items.FindByValue(FnChkDBNull(.Item("AcctCyID"), "String"))) Then CBOAcctCyID.Items.FindByValue(FnChkDBNull(.Item("AcctCyID"), "String")).Selected = True

                DTXTConstituent.Text = FnChkDBNull(.Item("DConstituent"), "String")

                TXTConstituent.Text = FnChkDBNull(.Item("Constituent"), "String")
                '' END

            End With
            '****End****' TABLE NAME ::  CUS_TSHRACCTMST

            '****Start****' TABLE NAME ::  CUS_TACCTCHARGES
            Dim dtrCUS_TACCTCHARGES As DataRow
            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                dtrCUS_TACCTCHARGES = dsFlds.Tables("CUS_tAcctCharges").NewRow()
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(dtrCUS_TACCTCHARGES)
            End If
            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)
                ' The charge check list is filled by FnSetToChkLst from the stored ChargeId
                ' string, together with the HDNAcctCharge field set earlier in the TBLCONTROL
                ' block.
                FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)
                '' END

            End With
            '****End****' TABLE NAME ::  CUS_TACCTCHARGES

            '****Start****' TABLE NAME ::  CUS_TMEMTYPES
            Dim dtrCUS_TMEMTYPES As DataRow
            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                dtrCUS_TMEMTYPES = dsFlds.Tables("CUS_tMemTypes").NewRow()
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(dtrCUS_TMEMTYPES)
            End If
            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
                ' The membership types grid is loaded from four columns of row 0: the grid XML,
                ' the totals XML, the deleted-rows string and a record count. Only the count is
                ' passed with "Int32", the others with "String".
                GRDDescription.GetGridXml = FnChkDBNull(.Item("Description_GrdXml"), "String")

                GRDDescription.GetTotXml = FnChkDBNull(.Item("Description_TotXml"), "String")

                GRDDescription.GetDelRows = FnChkDBNull(.Item("Description_DelRows"), "String")

                GRDDescription.GetRecCnt = FnChkDBNull(.Item("Description_GridRecCnt"), "Int32")
                '' END

            End With
            '****End****' TABLE NAME ::  CUS_TMEMTYPES

            '****Start****' TABLE NAME ::  CUS_TMEMSUBMITTEDID
            Dim dtrCUS_TMEMSUBMITTEDID As DataRow
            ' Submitted ID details fill only the entry fields for a single ID from row 0, not a
            ' list of all IDs.
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                dtrCUS_TMEMSUBMITTEDID = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(dtrCUS_TMEMSUBMITTEDID)
            End If
            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
                DTXTIdShrtDescr.Text = FnChkDBNull(.Item("DIdShrtDescr"), "String")

                TXTIdShrtDescr.Text = FnChkDBNull(.Item("IdShrtDescr"), "String")

                TXTIdNo.Text = FnChkDBNull(.Item("IdNo"), "String")
                '' END

            End With
            '****End****' TABLE NAME ::  CUS_TMEMSUBMITTEDID

            '****Start****' TABLE NAME ::  CUS_TGENERAL
            Dim dtrCUS_TGENERAL As DataRow
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                dtrCUS_TGENERAL = dsFlds.Tables("CUS_tGeneral").NewRow()
                dsFlds.Tables("CUS_tGeneral").Rows.Add(dtrCUS_TGENERAL)
            End If
            With dsFlds.Tables("CUS_tGeneral").Rows(0)
                ' GRDDetail is loaded the same way as GRDDescription, from the Detail_ columns of
                ' CUS_tGeneral: grid XML, totals XML, deleted rows and an Int32 record count.
                GRDDetail.GetGridXml = FnChkDBNull(.Item("Detail_GrdXml"), "String")

                GRDDetail.GetTotXml = FnChkDBNull(.Item("Detail_TotXml"), "String")

                GRDDetail.GetDelRows = FnChkDBNull(.Item("Detail_DelRows"), "String")

                GRDDetail.GetRecCnt = FnChkDBNull(.Item("Detail_GridRecCnt"), "Int32")
                '' END

            End With
            '****End****' TABLE NAME ::  CUS_TGENERAL

            '****Start****' TABLE NAME ::  CUS_TDEPENDENTDETL
            Dim dtrCUS_TDEPENDENTDETL As DataRow
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                dtrCUS_TDEPENDENTDETL = dsFlds.Tables("CUS_tDependentDetl").NewRow()
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(dtrCUS_TDEPENDENTDETL)
            End If
            ' Only the first dependent's row is shown, in the dependent entry fields. The title
            ' and relation lists share the unguarded rule that the stored value must match an
            ' item's Value.
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
                CBOTitle.ClearSelection()
                CBOTitle.Items.FindByValue(FnChkDBNull(.Item("Title"), "String")).Selected = True

                TXTInitial_CUS_tDependentDetl.Text = FnChkDBNull(.Item("Initial_CUS_tDependentDetl"), "String")

                TXTDepndLName.Text = FnChkDBNull(.Item("DepndLName"), "String")

                CBODepndReln.ClearSelection()
                CBODepndReln.Items.FindByValue(FnChkDBNull(.Item("DepndReln"), "String")).Selected = True

                TTDDepndDOB.Text = FnChkDBNull(.Item("DepndDOB"), "String")
                '' END

            End With
            '****End****' TABLE NAME ::  CUS_TDEPENDENTDETL

            '****Start****' TABLE NAME ::  TBLCONTROLDEF
            Dim dtrTBLCONTROLDEF As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtrTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrTBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' TBLCONTROLDEF also feeds only hidden fields, including HDNDisableAll and
                ' HdnDynTlBrChange. Their values reach the page unchanged as strings.
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")

                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")

                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")

                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
                '' END

            End With
            '****End****' TABLE NAME ::  TBLCONTROLDEF
            Dim dtrTBLOMTASK As DataRow
            ' TBLOMTASK sets no control here. It only gets a blank row when empty, so that
            ' FnGetOMTaskGroup receives a dataset in which this table holds at least one row.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dtrTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtrTBLOMTASK)
            End If
            ' This call is made last, after every table this method names has been given at least
            ' one row, and it receives the same dsFlds instance, including any blank rows added
            ' above.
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

#End Region

End Class
