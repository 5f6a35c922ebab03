' Manages the enabled state, contents and focus of the page's input controls, and sends the page's
' data to the task layer and back. The clear, enable and focus methods each handle one group of
' controls, and FnShowNonKeyFlds combines them to switch the form between key entry and detail
' entry. FnClearDataset blanks row 0 of each named table in dsFlds, adding that row first when a
' table is empty. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs each stamp
' evDateTime, have objXmlMsg turn ColnEntVar and dsFlds into XML, send it to objOMan, parse the
' reply back into the same objects and then call FnExecuteTask. FnExecuteTask reads evTaskName, a
' list separated by '|', and runs each entry both as a browser script call and as a server task.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HTMLControls

Imports System.Collections.Generic          'Added for PagingFeature
Imports System.Collections                  'Added for PagingFeature
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Data

Imports OMM.OMCustInfo
Imports Microsoft.VisualBasic.DateAndTime
Imports TTCustom
Imports TTUtils.CultureInfo
Imports System.Web.Services
Imports TTTextHelper
Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page


#Region "Function To Clear Non Key Fields Value -- FnClearCtls"

    ''' <summary>
    ''' Resets the non-key inputs to empty. Combos and the check list lose their selection; text,
    ''' date and hidden fields get an empty value; both grids are emptied through ClearGrid. The key
    ''' fields TXTBrId and TXTCusID are not touched here. The Catch/Throw pair, used the same way in
    ''' every method of this class, rethrows the exception unchanged and keeps its stack trace. The
    ''' function has no As clause, so it returns Object, and because nothing is assigned to it the
    ''' result is Nothing.
    ''' </summary>
    Public Function FnClearCtls()



        Try
            '**<Clear Non-Key fields>
            'CTLCOMBO( CBOTitleShrtDescr )
            CBOTitleShrtDescr.ClearSelection()
            'CTLTEXTBOX( TXTInitial )
            CType(TXTInitial, TextBox).Text = ""
            'CTLTEXTBOX( TXTMemLName )
            CType(TXTMemLName, TextBox).Text = ""
            'CTLTEXTBOX( TXTConstCode )
            DTXTConstCode.Text = ""
            ' Lookup fields come in pairs: the D-prefixed control and the TXT control are cleared
            ' together so that neither keeps the previous value. FnClearDataset clears the
            ' matching D-prefixed and plain columns in the same way.
            CType(TXTConstCode, TextBox).Text = ""
            'CTLDATE( TTDDOB )
            TTDDOB.Text = ""
            'CTLDATE( TTDExpemFr )
            TTDExpemFr.Text = ""
            'CTLDATE( TTDExpemto )
            TTDExpemto.Text = ""
            'CTLCOMBO( CBOGender )
            CBOGender.ClearSelection()
            'CTLHIDDEN( HDNCheckSum )
            HDNCheckSum.Value = ""
            'CTLHIDDEN( HDNSNo )
            HDNSNo.Value = ""
            'CTLHIDDEN( HDNMnuID )
            HDNMnuID.Value = ""
            'CTLHIDDEN( HDNScrMVal )
            HDNScrMVal.Value = ""
            'CTLHIDDEN( HDNAddressHdn )
            HDNAddressHdn.Value = ""
            'CTLHIDDEN( HDNAddressRdOnly )
            HDNAddressRdOnly.Value = ""
            'CTLHIDDEN( HDNImageHdn )
            HDNImageHdn.Value = ""
            'CTLCOMBO( CBOGradeLevel )
            CBOGradeLevel.ClearSelection()
            'CTLCOMBO( CBOCustomerType )
            CBOCustomerType.ClearSelection()
            'CTLHIDDEN( HDNNewCusID )
            HDNNewCusID.Value = ""
            'CTLHIDDEN( HDNAutoNum )
            HDNAutoNum.Value = ""
            'CTLHIDDEN( HDNAcctCharge )
            HDNAcctCharge.Value = ""
            'CTLTEXTBOX( TXTAltID )
            CType(TXTAltID, TextBox).Text = ""
            'CTLTEXTBOX( TXTPrdID )
            DTXTPrdID.Text = ""
            ' The same paired clearing as TXTConstCode. The lookup buttons next to these fields
            ' are only enabled or disabled, by FnEnableSubCtls, and never cleared.
            CType(TXTPrdID, TextBox).Text = ""
            'CTLLABEL( LBLAcctID )
            LBLAcctID.Text = ""
            'CTLCOMBO( CBOWhetherRepatriate )
            CBOWhetherRepatriate.ClearSelection()
            'CTLTEXTBOX( TXTRepatriateCountry )
            CType(TXTRepatriateCountry, TextBox).Text = ""
            'CTLDATE( TTDDtOfLeaving )
            TTDDtOfLeaving.Text = ""
            'CTLDATE( TTDDtOfLandingIndia )
            TTDDtOfLandingIndia.Text = ""
            'CTLTEXTBOX( TXTPlaceOfLanding )
            CType(TXTPlaceOfLanding, TextBox).Text = ""
            'CTLCOMBO( CBOAcctCyID )
            CBOAcctCyID.ClearSelection()
            'CTLTEXTBOX( TXTConstituent )
            DTXTConstituent.Text = ""
            CType(TXTConstituent, TextBox).Text = ""
            'CTLCHECKLIST( CKLChargeId )
            CKLChargeId.ClearSelection()
            'CTLHIDDEN( HDNShrType )
            HDNShrType.Value = ""
            'CTLHIDDEN( HDNConstypeHdn )
            HDNConstypeHdn.Value = ""
            'CTLTEXTBOX( TXTIntroBrID )
            DTXTIntroBrID.Text = ""
            CType(TXTIntroBrID, TextBox).Text = ""
            'CTLTEXTBOX( TXTIntroducerID )
            DTXTIntroducerID.Text = ""
            CType(TXTIntroducerID, TextBox).Text = ""
            'CTLGRID( GRDDescription )
            GRDDescription.ClearGrid()
            'CTLTEXTBOX( TXTIdShrtDescr )
            DTXTIdShrtDescr.Text = ""
            CType(TXTIdShrtDescr, TextBox).Text = ""
            'CTLTEXTBOX( TXTIdNo )
            CType(TXTIdNo, TextBox).Text = ""
            'CTLCOMBO( CBOGSTFlag )
            CBOGSTFlag.ClearSelection()
            'CTLCOMBO( CBORelapar )
            CBORelapar.ClearSelection()
            'CTLCOMBO( CBOIncTaxReq )
            CBOIncTaxReq.ClearSelection()
            'CTLTEXTBOX( TXTDisco )
            CType(TXTDisco, TextBox).Text = ""
            'CTLTEXTBOX( TXTGSTNo )
            CType(TXTGSTNo, TextBox).Text = ""
            'CTLTEXTBOX( TXTPanNo )
            CType(TXTPanNo, TextBox).Text = ""
            'CTLCOMBO( CBOEducation )
            CBOEducation.ClearSelection()
            'CTLCOMBO( CBOOccupation )
            CBOOccupation.ClearSelection()
            'CTLCOMBO( CBOProffession )
            CBOProffession.ClearSelection()
            'CTLCOMBO( CBOEmployedIn )
            CBOEmployedIn.ClearSelection()
            'CTLCOMBO( CBOGrade )
            CBOGrade.ClearSelection()
            'CTLTEXTBOX( TTNYrsinService )
            CType(TTNYrsinService, TextBox).Text = ""
            'CTLTEXTBOX( TXTEmployersName )
            CType(TXTEmployersName, TextBox).Text = ""
            'CTLCOMBO( CBOAnnualIncome )
            CBOAnnualIncome.ClearSelection()
            'CTLCOMBO( CBOHeadofthefamily )
            CBOHeadofthefamily.ClearSelection()
            'CTLCOMBO( CBOWhetherStaff )
            CBOWhetherStaff.ClearSelection()
            'CTLTEXTBOX( TXTEmpId )
            DTXTEmpId.Text = ""
            CType(TXTEmpId, TextBox).Text = ""
            'CTLCOMBO( CBOMaritalStatus )
            CBOMaritalStatus.ClearSelection()
            'CTLCOMBO( CBOSurType )
            CBOSurType.ClearSelection()
            'CTLTEXTBOX( TXTMemFatHusLName )
            CType(TXTMemFatHusLName, TextBox).Text = ""
            'CTLMULTILINE( MULRemarks )
            MULRemarks.Text = objEncoder.Decode("")
            'CTLGRID( GRDDetail )
            GRDDetail.ClearGrid()
            'CTLCOMBO( CBOTitle )
            CBOTitle.ClearSelection()
            'CTLTEXTBOX( TXTInitial_CUS_tDependentDetl )
            CType(TXTInitial_CUS_tDependentDetl, TextBox).Text = ""
            'CTLTEXTBOX( TXTDepndLName )
            CType(TXTDepndLName, TextBox).Text = ""
            'CTLCOMBO( CBODepndReln )
            CBODepndReln.ClearSelection()
            'CTLDATE( TTDDepndDOB )
            TTDDepndDOB.Text = ""
            'CTLHIDDEN( HDN_HDU_PK_ID )
            HDN_HDU_PK_ID.Value = ""
            'CTLHIDDEN( HDN_URL )
            HDN_URL.Value = ""
            'CTLHIDDEN( HdnDynTlBrChange )
            HdnDynTlBrChange.Value = ""
            'CTLHIDDEN( HDNDisableAll )
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Clear  Form Key Controls -- FnClearFormCtls"

    ''' <summary>
    ''' The body is empty, so a call has no effect other than returning Nothing.
    ''' </summary>
    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Clear  Key Controls -- FnClearCtls"

    ''' <summary>
    ''' Clears only the customer ID key, both its D-prefixed companion and TXTCusID. TXTBrId keeps
    ''' its value.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            '**<Clear Key Fields>
            'CTLTEXTBOX( TXTCusID )
            DTXTCusID.Text = ""
            CType(TXTCusID, TextBox).Text = ""
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "Set focus for Three Type Function"

    ''' <summary>
    ''' Puts focus on CBOTitleShrtDescr, the first non-key field, but only while it is enabled. Both
    ''' IsChildPage branches do the same thing, so the result does not depend on whether this is a
    ''' child page. FnShowNonKeyFlds calls this only after it has applied the new enabled state.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try

            If IsChildPage Then
                If CBOTitleShrtDescr.Enabled = True Then
                    SetFocus("CBOTitleShrtDescr")
                End If

            Else
                If CBOTitleShrtDescr.Enabled = True Then
                    SetFocus("CBOTitleShrtDescr")
                End If
            End If

        Catch
            Throw
        End Try
    End Function


#End Region

#Region "Function To Enable/Disable Form Key Controls -- FnEnableFormKeyCtls"

    ''' <summary>
    ''' The body is empty. FnShowNonKeyFlds calls it with False on a child page and with
    ''' ShwNonKeyflds otherwise, so any code added here follows that rule.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Function To Enable/Disable  Normal Controls -- FnEnableCtls"

    ''' <summary>
    ''' Gives every non-key input the requested enabled state. Server WebControls take Enabled
    ''' directly. The HTML controls ADDAddress, btnAddToGRDDescription, btnAddToGRDDetail and
    ''' IMGImage only expose Disabled, so they get the inverse; for example, Enabled = False sets
    ''' Disabled = True on those four. Text boxes are cast to WebControl first, so their declared
    ''' type must derive from WebControl or the cast throws InvalidCastException.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            '**<Enable/Disable Non-Key fields>         
            CBOTitleShrtDescr.Enabled = Enabled
            CType(TXTInitial, WebControl).Enabled = Enabled
            CType(TXTMemLName, WebControl).Enabled = Enabled
            ADDAddress.Disabled = Not (Enabled)
            CType(TXTConstCode, WebControl).Enabled = Enabled
            TTDDOB.Enabled = Enabled
            TTDExpemFr.Enabled = Enabled
            TTDExpemto.Enabled = Enabled
            CBOGender.Enabled = Enabled
            CBOGradeLevel.Enabled = Enabled
            CBOCustomerType.Enabled = Enabled
            CType(TXTAltID, WebControl).Enabled = Enabled
            CType(TXTPrdID, WebControl).Enabled = Enabled
            LBLAcctID.Enabled = Enabled
            CBOWhetherRepatriate.Enabled = Enabled
            CType(TXTRepatriateCountry, WebControl).Enabled = Enabled
            TTDDtOfLeaving.Enabled = Enabled
            TTDDtOfLandingIndia.Enabled = Enabled
            CType(TXTPlaceOfLanding, WebControl).Enabled = Enabled
            CBOAcctCyID.Enabled = Enabled
            CType(TXTConstituent, WebControl).Enabled = Enabled
            CKLChargeId.Enabled = Enabled
            CType(TXTIntroBrID, WebControl).Enabled = Enabled
            CType(TXTIntroducerID, WebControl).Enabled = Enabled
            GRDDescription.Enabled = Enabled
            ' The add-row button for GRDDescription follows the grid's own state, so rows cannot
            ' be added while the grid is disabled. GRDDetail's button is paired with it the same
            ' way.
            btnAddToGRDDescription.Disabled = Not (Enabled)
            CType(TXTIdShrtDescr, WebControl).Enabled = Enabled
            CType(TXTIdNo, WebControl).Enabled = Enabled
            CBOGSTFlag.Enabled = Enabled
            CBORelapar.Enabled = Enabled
            CBOIncTaxReq.Enabled = Enabled
            CType(TXTDisco, WebControl).Enabled = Enabled
            CType(TXTGSTNo, WebControl).Enabled = Enabled
            CType(TXTPanNo, WebControl).Enabled = Enabled
            CBOEducation.Enabled = Enabled
            CBOOccupation.Enabled = Enabled
            CBOProffession.Enabled = Enabled
            CBOEmployedIn.Enabled = Enabled
            CBOGrade.Enabled = Enabled
            CType(TTNYrsinService, WebControl).Enabled = Enabled
            CType(TXTEmployersName, WebControl).Enabled = Enabled
            CBOAnnualIncome.Enabled = Enabled
            CBOHeadofthefamily.Enabled = Enabled
            CBOWhetherStaff.Enabled = Enabled
            CType(TXTEmpId, WebControl).Enabled = Enabled
            CBOMaritalStatus.Enabled = Enabled
            CBOSurType.Enabled = Enabled
            CType(TXTMemFatHusLName, WebControl).Enabled = Enabled
            MULRemarks.Enabled = Enabled
            GRDDetail.Enabled = Enabled
            btnAddToGRDDetail.Disabled = Not (Enabled)
            CBOTitle.Enabled = Enabled
            CType(TXTInitial_CUS_tDependentDetl, WebControl).Enabled = Enabled
            CType(TXTDepndLName, WebControl).Enabled = Enabled
            CBODepndReln.Enabled = Enabled
            TTDDepndDOB.Enabled = Enabled
            ' FnEnableBtnCtls also toggles IMGImage and ADDAddress, so when both methods run, the
            ' later call decides their state.
            IMGImage.Disabled = Not (Enabled)
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Function To Enable/Disable  Form Button Controls -- FnFormBtnCtls"

    ''' <summary>
    ''' The body is empty, so a call has no effect other than returning Nothing.
    ''' </summary>
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Function To Enable/Disable Button Controls -- FnBtnCtls"

    ''' <summary>
    ''' Toggles only the two HTML buttons ADDAddress and IMGImage, with the same inversion as
    ''' FnEnableCtls: Enabled = True gives Disabled = False. The grid add-row buttons are not
    ''' touched.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            '***************************************************************************************************          
            ADDAddress.Disabled = Not (Enabled)
            IMGImage.Disabled = Not (Enabled)
            '***************************************************************************************************
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Execute Row Display -- FnExecuteRowDisplayFormCtls"

    ''' <summary>
    ''' The body is empty. FnShowNonKeyFlds calls it with the opposite of ShwNonKeyflds on a
    ''' non-child page and with False on a child page.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Enable/Disable Key Controls -- FnEnableKeyCtls"

    ''' <summary>
    ''' Toggles the two key text boxes, TXTBrId and TXTCusID. FnShowNonKeyFlds passes this method
    ''' the opposite of the value it gives FnEnableCtls, so through that method the key fields and
    ''' the non-key fields are never editable at the same time.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            '**<Enable Disable Key fields>
            CType(TXTBrId, WebControl).Enabled = Enabled
            CType(TXTCusID, WebControl).Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Enable/Disable  Form SubKey Controls -- FnEnableParentFrmSubKeyCtls"

    ''' <summary>
    ''' The body is empty, so a call has no effect other than returning Nothing.
    ''' </summary>
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Function To Enable/Disable SubKey Controls -- FnEnableSubKeyCtls"

    ''' <summary>
    ''' Enables or disables the lookup buttons beside the two key fields and switches their CSS
    ''' class between find and finddisabled to match. The Class attribute is removed before it is
    ''' added, so each button ends up with exactly one of the two values, whatever it held before.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            '<Enable Disable Sub Key fields>
            TTFTXTBrId.Disabled = Not (Enabled)
            TTFTXTCusID.Disabled = Not (Enabled)
            TTFTXTBrId.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")

            ' Enabled = False selects finddisabled; Enabled = True selects find.
            If Not Enabled Then
                TTFTXTBrId.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
            Else
                TTFTXTBrId.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Enable/Disable Form Sub Controls -- FnEnableParentFrmSubCtls"

    ''' <summary>
    ''' The body is empty, so a call has no effect other than returning Nothing.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Function To Enable/Disable Sub Controls -- FnEnableSubCtls"

    ''' <summary>
    ''' Uses the same pattern as FnEnableSubKeyCtls for the eight lookup buttons of the non-key
    ''' lookup fields. Disabled is set to the inverse of Enabled, the Class attribute is removed,
    ''' then it is set to finddisabled or find. A new lookup button must be added to all three
    ''' blocks, or its appearance and its state will disagree.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            '<Enable/Disable Sub Key fields>
            TTFTXTConstCode.Disabled = Not (Enabled)
            TTFTXTEmpId.Disabled = Not (Enabled)
            TTFTXTIntroducerID.Disabled = Not (Enabled)
            TTFTXTIdShrtDescr.Disabled = Not (Enabled)
            TTFTXTPrdID.Disabled = Not (Enabled)
            TTFTXTConstituent.Disabled = Not (Enabled)
            TTFTXTAltID.Disabled = Not (Enabled)
            TTFTXTIntroBrID.Disabled = Not (Enabled)
            TTFTXTConstCode.Attributes.Remove("Class")
            TTFTXTEmpId.Attributes.Remove("Class")
            TTFTXTIntroducerID.Attributes.Remove("Class")
            TTFTXTIdShrtDescr.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTConstituent.Attributes.Remove("Class")
            TTFTXTAltID.Attributes.Remove("Class")
            TTFTXTIntroBrID.Attributes.Remove("Class")

            ' Enabled = False gives every button finddisabled; Enabled = True gives them find.
            If Not Enabled Then
                TTFTXTConstCode.Attributes.Add("Class", "finddisabled")
                TTFTXTEmpId.Attributes.Add("Class", "finddisabled")
                TTFTXTIntroducerID.Attributes.Add("Class", "finddisabled")
                TTFTXTIdShrtDescr.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTConstituent.Attributes.Add("Class", "finddisabled")
                TTFTXTAltID.Attributes.Add("Class", "finddisabled")
                TTFTXTIntroBrID.Attributes.Add("Class", "finddisabled")
            Else
                TTFTXTConstCode.Attributes.Add("Class", "find")
                TTFTXTEmpId.Attributes.Add("Class", "find")
                TTFTXTIntroducerID.Attributes.Add("Class", "find")
                TTFTXTIdShrtDescr.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTConstituent.Attributes.Add("Class", "find")
                TTFTXTAltID.Attributes.Add("Class", "find")
                TTFTXTIntroBrID.Attributes.Add("Class", "find")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "Function to get or set Additional Details"
    ''' <summary>
    ''' Copies the value of column CtlName, taken from row 0 of dsFlds table TableName, into the
    ''' hidden field Hdnxml, but only when SetXml is True. With False the call does nothing. The
    ''' table must exist and have at least one row: the Tables indexer returns Nothing for an
    ''' unknown name, and Rows(0) throws on an empty table. FnClearDataset makes sure row 0 exists
    ''' in the tables it handles.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Clear Rows From DsFlds -- FnClearDataset"

    ''' <summary>
    ''' Blanks the field values held in dsFlds so that the next round trip starts from an empty
    ''' record. For each table it first makes sure row 0 exists, adding a new row when the table has
    ''' none, and then writes empty strings into that row's columns. YrsinService and the two
    ''' GridRecCnt columns get 0 instead. Tables and columns are looked up by name, so each one must
    ''' already exist in dsFlds or the access throws. Rows after row 0 are left unchanged.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            ' These local DataRow variables only carry a new row from NewRow to Rows.Add; they are
            ' not used afterwards.
            Dim drowCUS_tCusMst As DataRow
            Dim drowCUS_tShrAcctMst As DataRow
            Dim drowCUS_tAcctCharges As DataRow
            Dim drowCUS_tMemTypes As DataRow
            Dim drowCUS_tMemSubmittedId As DataRow
            Dim drowCUS_tGeneral As DataRow
            Dim drowCUS_tDependentDetl As DataRow
            Dim drowTBLCONTROL As DataRow
            Dim drowTBLCONTROLDEF As DataRow
            Dim drowTBLOMTASK As DataRow

            ' Rows.Count <= 0 is the empty-table case. When rows exist, the existing row 0 is
            ' reused and its values are overwritten, not replaced.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drowCUS_tCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                'FLDTEXT(TXTBrId)
                .Item("DBrId") = ""
                .Item("BrId") = ""
                '***
                'FLDTEXT(TXTCusID)
                .Item("DCusID") = ""
                .Item("CusID") = ""
                '***
                'FLDCOMBO(CBOTitleShrtDescr)
                .Item("TitleShrtDescr") = ""
                '***
                'FLDTEXT(TXTInitial)
                .Item("Initial") = ""
                '***
                'FLDTEXT(TXTMemLName)
                .Item("MemLName") = ""
                '***
                'FLDTEXT(TXTConstCode)
                .Item("DConstCode") = ""
                .Item("ConstCode") = ""
                '***
                'FLDDATE(TTDDOB)
                .Item("DOB") = ""
                '***
                'FLDDATE(TTDExpemFr)
                .Item("ExemptedFrom") = ""
                '***
                'FLDDATE(TTDExpemto)
                .Item("ExemptedTo") = ""
                '***
                'FLDCOMBO(CBOGender)
                .Item("Gender") = ""
                '***
                'FLDHIDDEN(HDNCheckSum)
                .Item("CheckSum") = ""
                '***
                'FLDHIDDEN(HDNSNo)
                .Item("SNo") = ""
                '***
                'FLDCOMBO(CBOGradeLevel)
                .Item("GradeLevel") = ""
                '***
                'FLDCOMBO(CBOCustomerType)
                .Item("CustomerType") = ""
                '***
                'FLDTEXT(TXTIntroBrID)
                .Item("DIntroBrID") = ""
                .Item("IntroBrID") = ""
                '***
                'FLDTEXT(TXTIntroducerID)
                .Item("DIntroducerID") = ""
                .Item("IntroducerID") = ""
                '***
                'FLDCOMBO(CBOGSTFlag)
                .Item("GSTFlag") = ""
                '***
                'FLDCOMBO(CBORelapar)
                .Item("RelatedPar") = ""
                '***
                'FLDCOMBO(CBOIncTaxReq)
                .Item("IncTaxReq") = ""
                '***
                'FLDTEXT(TXTDisco)
                .Item("Discount") = ""
                '***
                'FLDTEXT(TXTGSTNo)
                .Item("GSTNo") = ""
                '***
                'FLDTEXT(TXTPanNo)
                .Item("PanNo") = ""
                '***
                'FLDCOMBO(CBOEducation)
                .Item("Education") = ""
                '***
                'FLDCOMBO(CBOOccupation)
                .Item("Occupation") = ""
                '***
                'FLDCOMBO(CBOProffession)
                .Item("Proffession") = ""
                '***
                'FLDCOMBO(CBOEmployedIn)
                .Item("EmployedIn") = ""
                '***
                'FLDCOMBO(CBOGrade)
                .Item("Grade") = ""
                '***
                'FLDTEXT(TTNYrsinService)
                .Item("YrsinService") = 0
                '***
                'FLDTEXT(TXTEmployersName)
                .Item("EmployersName") = ""
                '***
                'FLDCOMBO(CBOAnnualIncome)
                .Item("AnnualIncome") = ""
                '***
                'FLDCOMBO(CBOHeadofthefamily)
                .Item("Headofthefamily") = ""
                '***
                'FLDCOMBO(CBOWhetherStaff)
                .Item("WhetherStaff") = ""
                '***
                'FLDTEXT(TXTEmpId)
                .Item("DEmpId") = ""
                .Item("EmpId") = ""
                '***
                'FLDCOMBO(CBOMaritalStatus)
                .Item("MaritalStatus") = ""
                '***
                'FLDCOMBO(CBOSurType)
                .Item("SurType") = ""
                '***
                'FLDTEXT(TXTMemFatHusLName)
                .Item("MemFatHusLName") = ""
                '***
                'FLDMULTILINE(MULRemarks)
                .Item("Remarks") = ""
                '***
            End With
            'FLDADDITIONALDETAIL(HDNAddressHdn)
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ' The TBLCONTROL row holds Address together with the columns named under FLDSYSTEM
                ' and the hidden-field columns; all of them are blanked in one pass.
                drowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drowTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Address") = ""
                '***
                'FLDSYSTEM
                .Item("BusnsDate") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("OprBrId") = ""
                '***
                'FLDHIDDEN(HDNAddressRdOnly)
                .Item("AddressRdOnly") = ""
                '***
                'FLDHIDDEN(HDNImageHdn)
                .Item("ImageHdn") = ""
                '***
                'FLDHIDDEN(HDNNewCusID)
                .Item("NewCusID") = ""
                '***
                'FLDHIDDEN(HDNAutoNum)
                .Item("AutoNum") = ""
                '***
                'FLDHIDDEN(HDNAcctCharge)
                .Item("AcctCharge") = ""
                '***
                'FLDHIDDEN(HDNShrType)
                .Item("ShrType") = ""
                '***
                'FLDHIDDEN(HDNConstypeHdn)
                .Item("ConstypeHdn") = ""
                '***
            End With
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                drowCUS_tShrAcctMst = dsFlds.Tables("CUS_tShrAcctMst").NewRow
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drowCUS_tShrAcctMst)
            End If
            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
                'FLDTEXT(TXTAltID)
                .Item("AltID") = ""
                '***
                'FLDTEXT(TXTPrdID)
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("AcctID") = ""
                '***
                'FLDCOMBO(CBOWhetherRepatriate)
                .Item("WhetherRepatriate") = ""
                '***
                'FLDTEXT(TXTRepatriateCountry)
                .Item("RepatriateCountry") = ""
                '***
                'FLDDATE(TTDDtOfLeaving)
                .Item("DtOfLeaving") = ""
                '***
                'FLDDATE(TTDDtOfLandingIndia)
                .Item("DtOfLandingIndia") = ""
                '***
                'FLDTEXT(TXTPlaceOfLanding)
                .Item("PlaceOfLanding") = ""
                '***
                'FLDCOMBO(CBOAcctCyID)
                .Item("AcctCyID") = ""
                '***
                'FLDTEXT(TXTConstituent)
                .Item("DConstituent") = ""
                .Item("Constituent") = ""
                '***
            End With
            'FLDADDITIONALDETAIL(HDNAcctCharge)
            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                drowCUS_tAcctCharges = dsFlds.Tables("CUS_tAcctCharges").NewRow
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drowCUS_tAcctCharges)
            End If
            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)
                'FLDCHECKLIST( CKLChargeId )
                .Item("ChargeId") = ""
                '***
            End With
            'FLDADDITIONALDETAIL(HDNShrType)
            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                drowCUS_tMemTypes = dsFlds.Tables("CUS_tMemTypes").NewRow
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drowCUS_tMemTypes)
            End If
            ' Each grid is stored in four columns: _GrdXml, _TotXml, _DelRows and _GridRecCnt. The
            ' three text columns are blanked and the count is set to 0, so the cleared grid data
            ' and its count agree.
            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
                'FLDGRID( GRDDescription )
                .Item("Description_GrdXml") = ""
                .Item("Description_TotXml") = ""
                .Item("Description_DelRows") = ""
                .Item("Description_GridRecCnt") = 0
                '***
            End With
            'FLDADDITIONALDETAIL(HDNConstypeHdn)
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                drowCUS_tMemSubmittedId = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drowCUS_tMemSubmittedId)
            End If
            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
                'FLDTEXT(TXTIdShrtDescr)
                .Item("DIdShrtDescr") = ""
                .Item("IdShrtDescr") = ""
                '***
                'FLDTEXT(TXTIdNo)
                .Item("IdNo") = ""
            End With
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                drowCUS_tGeneral = dsFlds.Tables("CUS_tGeneral").NewRow
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drowCUS_tGeneral)
            End If
            With dsFlds.Tables("CUS_tGeneral").Rows(0)
                'FLDGRID( GRDDetail )
                .Item("Detail_GrdXml") = ""
                .Item("Detail_TotXml") = ""
                .Item("Detail_DelRows") = ""
                ' The same four-column reset, applied to GRDDetail.
                .Item("Detail_GridRecCnt") = 0
                '***
            End With
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                drowCUS_tDependentDetl = dsFlds.Tables("CUS_tDependentDetl").NewRow
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drowCUS_tDependentDetl)
            End If
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
                'FLDCOMBO( CBOTitle )
                .Item("Title") = ""
                '***
                'FLDTEXT( TXTInitial_CUS_tDependentDetl )
                .Item("Initial_CUS_tDependentDetl") = ""
                '***
                'FLDTEXT( TXTDepndLName )
                .Item("DepndLName") = ""
                '***
                'FLDCOMBO( CBODepndReln )
                .Item("DepndReln") = ""
                '***
                'FLDDATE( TTDDepndDOB )
                .Item("DepndDOB") = ""
                '***
            End With
            'FLDHIDDEN(HDNDisableAll)
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowTBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                'FLDHIDDEN(HDN_HDU_PK_ID)
                .Item("HDU_PK_ID") = ""
                '***
                'FLDHIDDEN(HDN_URL)
                .Item("URL") = ""
                '***
                'FLDHIDDEN(HdnDynTlBrChange)
                .Item("DynTlBrChange") = ""
                '***
                .Item("DisableAll") = ""
            End With
            ' For TBLOMTASK this method only makes sure row 0 exists. ProcClearOMTaskDS, which
            ' receives the whole dataset, then runs last.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowTBLOMTASK)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Clear and SetFocus First Control -- FnShowNonKeyFlds"
    ''' <summary>
    ''' Switches the form between key entry and detail entry. ShwNonKeyflds = True enables the
    ''' non-key and sub controls and disables the key and sub-key controls; False does the reverse.
    ''' On a child page the four parent-form methods always receive False; otherwise they follow the
    ''' same split as the page's own controls. With IsSetFocus = True (the default), focus then
    ''' moves to the first field of the enabled side. Example: True, True on a non-child page gives
    ''' FnEnableCtls(True), FnEnableKeyCtls(False), then focus on CBOTitleShrtDescr.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        '**Enable/Disable non key (getting the clear code is must at this point).
        'ShwNonKeyflds True value is to disable Key flds and enable non key flds, Clear the non keys.
        'ShwNonKeyflds False value is to enabe Key flds and disable non key flds, Clear the key flds based on the Convention.

        Try
            If IsChildPage Then
                Call FnEnableParentFrmCtls(False)
                Call FnEnableParentFrmSubCtls(False)
                Call FnEnableParentFrmKeyCtls(False)
                Call FnEnableParentFrmSubKeyCtls(False)
            Else
                'Enable or disable the respective Main Control(Example : Parent fields of UserControl, this code is to be added manually)
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                Call FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Call FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                Call FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If

            'Enable or disable the respective Control
            Call FnEnableCtls(ShwNonKeyflds)
            Call FnEnableSubCtls(ShwNonKeyflds)
            Call FnEnableKeyCtls(Not ShwNonKeyflds)
            Call FnEnableSubKeyCtls(Not ShwNonKeyflds)

            If IsSetFocus Then
                If ShwNonKeyflds Then
                    Call FnFocusToFirstCtl()
                Else
                    Call FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to focus the First Object in the page -- FnFocusToFirstCtlOrGrid"
    ''' <summary>
    ''' Focuses TXTBrId, the first key field, but only while it is enabled. The two IsChildPage
    ''' branches are identical. The control is cast to WebControl so that its Enabled property can
    ''' be read.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            'To set focus in the First Text Box
            If IsChildPage Then

                If CType(TXTBrId, WebControl).Enabled = True Then
                    Call SetFocus("TXTBrId")
                End If

            Else

                If CType(TXTBrId, WebControl).Enabled = True Then
                    Call SetFocus("TXTBrId")
                End If
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to InitPage form variables"


#Region "Insert value to XML String"
    ''' <summary>
    ''' Sends the form data to objOMan.FnSetToDB and applies the reply. FnAssignToDataset runs
    ''' first, so anything it writes into dsFlds is included. evDateTime is then stamped, and
    ''' objXmlMsg turns ColnEntVar and dsFlds into one XML string. The reply is a string array:
    ''' element 0 becomes this function's result, and element 1 is XML that FuncGetXMLString parses
    ''' back into ColnEntVar and dsFlds. FnExecuteTask runs last, so it reads values from the reply.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            ' The reply must have at least two elements; a shorter array makes StrOMTask(1) throw
            ' IndexOutOfRangeException.
            Dim StrOMTask() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMTask(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Assigning to the function name sets the return value without leaving the function,
            ' so FnExecuteTask still runs afterwards.
            FnExecuteValues = StrOMTask(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Insert value to XML String"
    ''' <summary>
    ''' Follows exactly the steps of FnExecuteValues, including the same FnSetToDB call. The result
    ''' is element 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            Dim StrOMTask() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMTask(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrOMTask(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

#Region "Common Functions for all UI Events of the Page"

#Region "UIEvent Related Functions"
    ''' <summary>
    ''' Makes the same round trip as FnExecuteValues but through objOMan.FnCallFrmUIEvent, which
    ''' also receives the names of the control and the event that triggered it. The String result is
    ''' element 0 of the reply. Any tasks named in evTaskName are dispatched by FnExecuteTask before
    ''' this returns.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            Dim StrOMTask() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMTask(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrOMTask(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Initialisation and Other Cases related Functions(use the function/proc based on your requirement"
    ''' <summary>
    ''' Makes the round trip through objOMan.FnInitPage. FnAssignToDataset is not called, so the XML
    ''' carries dsFlds and ColnEntVar as they are, apart from the new evDateTime stamp.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            Dim StrOMTask() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMTask(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrOMTask(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on '|' and handles the pieces in order. With a non-empty FnName it returns a
    ''' chain of JavaScript calls, one per piece; for Value 'A|B' and FnName 'FnExecuteTasks' the
    ''' result is FnExecuteTasks('A');FnExecuteTasks('B');. With an empty FnName it passes each
    ''' piece to FnExeCuteServerTasks instead and returns Nothing. A Value without '|' gives a
    ''' one-element array and therefore one call.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strTask() As String, i, icntArrElmt As Integer
            strTask = Split(Value, "|")
            icntArrElmt = strTask.Length - 1
            For i = 0 To icntArrElmt
                If FnName <> "" Then
                    ' The function name also serves as the accumulator. It starts as Nothing,
                    ' which the & operator treats as an empty string, so nothing comes before the
                    ' first call.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & strTask(i) & "');"
                Else
                    FnExeCuteServerTasks(strTask(i))
                End If
            Next

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads evTaskName after a round trip and, when it is non-empty, dispatches every task in it
    ''' twice: once as a browser startup script and once on the server. The list is stored in
    ''' ViewState("ScrTaskName"), so it stays with the page across postbacks. IsFromPB only chooses
    ''' the script key. RegisterStartupScript ignores a second script under a key already used, so
    ''' separate keys let a call with True and a call with False both register in one request. The
    ''' declared String result is never assigned, so the function returns Nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task list means nothing runs: no script is registered and
            ' AsgnEntColintoStorage is skipped.
            If ViewState("ScrTaskName") <> "" Then
                Dim ClientScript As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    Page.RegisterStartupScript("ExecuteTask", ClientScript)
                Else
                    Page.RegisterStartupScript("DefaultExecuteTask", ClientScript)
                End If
                ' An empty FnName makes FnSplitTaskGrp run each task through FnExeCuteServerTasks,
                ' and its return value is discarded. This happens after the client script is
                ' registered and before AsgnEntColintoStorage.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try

    End Function

#End Region


#End Region

End Class
