' Holds the page's form data in a DataSet of single-row tables and uses it to exchange requests
' and replies with the objOMan and objXmlMsg objects. FnInitDataset builds dsFlds, and it must run
' before FnAssignToDataset or any request function, since they all read dsFlds. FnAssignToDataset
' copies control values into row 0 of the tables. Each request function then stamps evDateTime,
' builds the request from ColnEntVar and dsFlds, calls objOMan, passes the details part of the
' reply back to objXmlMsg and returns the header part. ProcAsgnKeyFldValToSes separately stores
' the branch and customer keys in Session.
Imports System.Data
Imports System.Web.SessionState
Imports Microsoft.VisualBasic


Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

#Region " WEB FORM DESIGNER GENERATED CODE "
    ''' <summary>
    ''' StrRtnErrMsg and StrDetXmlSchema are used only as arguments to FuncGetXMLString when each
    ''' reply is processed.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Built by FnInitDataset and filled by FnAssignToDataset; every request function reads it and
    ''' passes it to objXmlMsg both when the request is built and when the reply is handled.
    ''' </summary>
    Dim dsFlds As DataSet
    'object of XmlMessageProc sub system
    ' gets instantiated while creating the object objOMan
    ' to store element val.
    Dim ColnEntVar() As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' FnAssignToDataset copies the Value of these hidden inputs into TBLCONTROLDEF (HDU_PK_ID,
    ''' URL, DynTlBrChange, DisableAll) and the HDN-prefixed ones into the TBLCONTROL column of the
    ''' same name.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' These plain TextBoxes feed the DBrId and DCusID columns, next to the BrId and CusID values
    ''' taken from the TTtext controls.
    ''' </summary>
    Protected WithEvents DTXTBrId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNAddressHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAddressRdOnly As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAutoNum As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBusnsDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNConstypeHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNImageHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNMnuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNNewCusID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrId As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNScrMVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNShrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' TXTBrId and TXTCusID are read both into the dataset and into the Session entry built by
    ''' ProcAsgnKeyFldValToSes.
    ''' </summary>
    Protected WithEvents TXTBrId As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCusID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMemLName As Global.TTtext.FRW.TTtext
#End Region
#Region " FUNCTIONS USED IN PAGE "

    ''' <summary>
    ''' Sends the current form as a fetch request and returns the header part of the reply. The
    ''' request functions below use the same steps in the same order.
    ''' </summary>
    Function FnRetValues() As String
        Try
            Dim strRetArray() As String
            ' Runs first so the request carries the values now in the controls rather than those
            ' from an earlier call.
            FnAssignToDataset()
            ' The stamp is the formatted date, two spaces, then TimeSpan.ToString of the time
            ' of day, which keeps fractional seconds, e.g. "<date>  14:07:09.1234567". Now is
            ' read once and used for both the date and the time.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FuncSetXMLString builds the request from ColnEntVar and dsFlds, with StrErrMsg also
            ' passed. The result goes straight to FnFetchFrmDB, whose string array reply is
            ' indexed below.
            strRetArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Subtracting 1 turns each enum value into a zero-based array index; an enum value of
            ' 2 selects element 1. The details element goes to FuncGetXMLString together with the
            ' same collections, dataset and return-message fields.
            objXmlMsg.FuncGetXMLString(strRetArray(NetworkTransfrtn.PackageDtls - 1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' The header element is the function's result. If FnExecuteTask then throws, the
            ' exception reaches the caller and this result is lost.
            FnRetValues = strRetArray(InquiryTransfrtn.PackageHdr - 1)
            ' Called only after FuncGetXMLString has been given dsFlds, so it works on the dataset
            ' as it stands after the reply.
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same calls, in the same order, as FnRetValues. It builds the request from the same
    ''' shared fields, so its request differs only by what those fields hold when it is called.
    ''' </summary>
    Function FnGetUnauthorised() As String
        Try
            Dim strRetArray() As String
            FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArray(NetworkTransfrtn.PackageDtls - 1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRetArray(InquiryTransfrtn.PackageHdr - 1)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues: assign, stamp, fetch, process details, return header, execute
    ''' task.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try
            Dim strRetArray() As String
            FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArray(NetworkTransfrtn.PackageDtls - 1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRetArray(InquiryTransfrtn.PackageHdr - 1)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues, reading the same shared fields and returning the header
    ''' element of the reply.
    ''' </summary>
    Function FnGetDraftValues() As String
        Try
            Dim strRetArray() As String
            FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArray(NetworkTransfrtn.PackageDtls - 1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRetArray(InquiryTransfrtn.PackageHdr - 1)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows FnRetValues step for step, except that the request goes to FnDeleteFrmDB. The reply
    ''' array is indexed and processed the same way.
    ''' </summary>
    Function FnDeleteValues() As String
        Try
            Dim strRetArray() As String
            FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This is the only call that differs from the fetch functions. The reply must have the
            ' same layout, because the same two indexes are read from it.
            strRetArray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strRetArray(NetworkTransfrtn.PackageDtls - 1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRetArray(InquiryTransfrtn.PackageHdr - 1)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the page's key values in Session under the form name plus "CALLED". There is no
    ''' return statement and no As clause, so the function returns Nothing, and only the Session
    ''' entry matters.
    ''' </summary>
    Function ProcAsgnKeyFldValToSes()
        Try
            Dim StrFrmNme As String
            ' The form name comes from the hidden query-string value, using the PageName selector.
            ' It is both the Session key prefix and the first field of the stored value.
            StrFrmNme = FnRetPageHdnVal(HdnPageQryStrVal.Value, ManageQueryString.PageName)
            ' Plain assignment replaces any earlier value, so each call rebuilds the entry instead
            ' of appending to it.
            Session(StrFrmNme & "CALLED") = StrFrmNme & StrSeperator
            Session(StrFrmNme & "CALLED") += "E" & StrSeperator
            ' The third field is whatever Session holds under the form name plus "PrntTlBarAXN" at
            ' the time of the call.
            Session(StrFrmNme & "CALLED") += Session(StrFrmNme & "PrntTlBarAXN") + StrSeperator
            Session(StrFrmNme & "CALLED") += DirectCast(TXTBrId, TTtext.FRW.TTtext).Text.ToString & StrSeperator
            ' With form name F and separator S the entry becomes F S E S action S branch S
            ' customer: five fields and four separators, the last field with no trailing
            ' separator.
            Session(StrFrmNme & "CALLED") += DirectCast(TXTCusID, TTtext.FRW.TTtext).Text.ToString
        Catch
            Throw
        End Try
    End Function


    '-------------------------------------------------------------------
    '					FUNCTION NAME	:Function FnInitDataset()
    '					USED TO			:To initialize the dataset and create the table and required columns
    '-------------------------------------------------------------------
    Function FnInitDataset()

        ' Each table receives its one row before its columns are added. DataTable allows this, and
        ' the existing row gets DBNull in every column added later.
        Try
            Dim dcDtlCol As DataColumnCollection
            Dim drDtlRow As DataRow

            ' Replaces any previous dataset, so every value assigned before this call is
            ' discarded.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            ' FnAssignToDataset writes by these table and column names. A column name missing here
            ' makes the DataRow indexer there throw ArgumentException.
            dsFlds.Tables.Add("CUS_tCusMst")
            drDtlRow = dsFlds.Tables("CUS_tCusMst").NewRow()
            dsFlds.Tables("CUS_tCusMst").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tCusMst").Columns
            With dcDtlCol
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
                .Add("ExemptedFrom", Type.GetType("System.String"))
                .Add("ExemptedTo", Type.GetType("System.String"))
                .Add("Gender", Type.GetType("System.String"))
                .Add("CheckSum", Type.GetType("System.String"))
                .Add("SNo", Type.GetType("System.String"))
                .Add("GradeLevel", Type.GetType("System.String"))
                .Add("CustomerType", Type.GetType("System.String"))
                .Add("DIntroBrID", Type.GetType("System.String"))
                .Add("IntroBrID", Type.GetType("System.String"))
                .Add("DIntroducerID", Type.GetType("System.String"))
                .Add("IntroducerID", Type.GetType("System.String"))
                .Add("GSTFlag", Type.GetType("System.String"))
                .Add("RelatedPar", Type.GetType("System.String"))
                .Add("IncTaxReq", Type.GetType("System.String"))
                .Add("Discount", Type.GetType("System.String"))
                .Add("GSTNo", Type.GetType("System.String"))
                .Add("PanNo", Type.GetType("System.String"))
                .Add("Education", Type.GetType("System.String"))
                .Add("Occupation", Type.GetType("System.String"))
                .Add("Proffession", Type.GetType("System.String"))
                .Add("EmployedIn", Type.GetType("System.String"))
                .Add("Grade", Type.GetType("System.String"))
                ' This is a Double column; any value stored in it must convert to a number or the
                ' assignment throws.
                .Add("YrsinService", Type.GetType("System.Double"))
                .Add("EmployersName", Type.GetType("System.String"))
                .Add("AnnualIncome", Type.GetType("System.String"))
                .Add("Headofthefamily", Type.GetType("System.String"))
                .Add("WhetherStaff", Type.GetType("System.String"))
                .Add("DEmpId", Type.GetType("System.String"))
                .Add("EmpId", Type.GetType("System.String"))
                .Add("MaritalStatus", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
                .Add("MobNo", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            drDtlRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("TBLCONTROL").Columns
            With dcDtlCol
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

            dsFlds.Tables.Add("CUS_tShrAcctMst")
            drDtlRow = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
            dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tShrAcctMst").Columns
            With dcDtlCol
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


            dsFlds.Tables.Add("CUS_tAcctCharges")
            drDtlRow = dsFlds.Tables("CUS_tAcctCharges").NewRow()
            dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tAcctCharges").Columns
            With dcDtlCol
                .Add("ChargeId", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tMemTypes")
            drDtlRow = dsFlds.Tables("CUS_tMemTypes").NewRow()
            dsFlds.Tables("CUS_tMemTypes").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tMemTypes").Columns
            With dcDtlCol
                ' The grid is kept as string columns plus an Int32 count column. CUS_tGeneral
                ' below repeats the pattern with the Detail_ prefix.
                .Add("Description_GrdXml", Type.GetType("System.String"))
                .Add("Description_TotXml", Type.GetType("System.String"))
                .Add("Description_DelRows", Type.GetType("System.String"))
                .Add("Description_GridRecCnt", Type.GetType("System.Int32"))
            End With

            dsFlds.Tables.Add("CUS_tMemSubmittedId")
            drDtlRow = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
            dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tMemSubmittedId").Columns
            With dcDtlCol
                .Add("DIdShrtDescr", Type.GetType("System.String"))
                .Add("IdShrtDescr", Type.GetType("System.String"))
                .Add("IdNo", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tGeneral")
            drDtlRow = dsFlds.Tables("CUS_tGeneral").NewRow()
            dsFlds.Tables("CUS_tGeneral").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tGeneral").Columns
            With dcDtlCol
                .Add("Detail_GrdXml", Type.GetType("System.String"))
                .Add("Detail_TotXml", Type.GetType("System.String"))
                .Add("Detail_DelRows", Type.GetType("System.String"))
                .Add("Detail_GridRecCnt", Type.GetType("System.Int32"))
            End With

            dsFlds.Tables.Add("CUS_tDependentDetl")
            drDtlRow = dsFlds.Tables("CUS_tDependentDetl").NewRow()
            dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("CUS_tDependentDetl").Columns
            With dcDtlCol
                .Add("Title", Type.GetType("System.String"))
                ' The suffix keeps this column name distinct from Initial in CUS_tCusMst.
                .Add("Initial_CUS_tDependentDetl", Type.GetType("System.String"))
                .Add("DepndLName", Type.GetType("System.String"))
                .Add("DepndReln", Type.GetType("System.String"))
                .Add("DepndDOB", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            drDtlRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcDtlCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' This single row is the one FnAssignToDataset makes sure exists before it passes the
            ' dataset to ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            drDtlRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drDtlRow)
            dcDtlCol = dsFlds.Tables("TBLOMTASK").Columns
            With dcDtlCol
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch

            ' Rethrows unchanged. A failure part way through leaves dsFlds holding only the tables
            ' added so far.
            Throw
        End Try
    End Function


    '-------------------------------------------------------------------
    '					FUNCTION NAME	:Function FnAssignToDataset()
    '					USED TO			:To assign the values entered or changed to the dataset
    '-------------------------------------------------------------------
    Function FnAssignToDataset()
        ' FnInitDataset must have run first. With dsFlds Nothing the first Tables access throws
        ' NullReferenceException, and a missing table name returns Nothing, so its Rows access
        ' throws too.
        Try
            Dim drDetRow, drControlRow, drSchemeAcctMasterRow, drChargeTypesRow, drMemTypesDtlRow, drIDTypesDtlRow, drGeneralDeclRow, drDependentRow, drTBLCONTROLDEFDRow, drTBLOMTASKRow As DataRow
            ' Re-creates row 0 if the table has been emptied. Every later write goes to that row,
            ' so the table never grows past one row here.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drDetRow = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drDetRow)
            End If
            ' Always row 0, so repeated calls overwrite the same values instead of adding rows.
            drDetRow = dsFlds.Tables("CUS_tCusMst").Rows(0)
            drDetRow("DBrId") = DTXTBrId.Text.ToString
            drDetRow("BrId") = DirectCast(TXTBrId, TTtext.FRW.TTtext).Text.ToString
            drDetRow("DCusID") = DTXTCusID.Text.ToString
            drDetRow("CusID") = DirectCast(TXTCusID, TTtext.FRW.TTtext).Text.ToString
            ' Only five of the CUS_tCusMst columns are written here. The others keep their
            ' previous values, or DBNull after FnInitDataset.
            drDetRow("MemLName") = DirectCast(TXTMemLName, TTtext.FRW.TTtext).Text.ToString

            ' Clearing the variable only drops the local reference; the row and its new values
            ' stay in the table.
            drDetRow = Nothing

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drControlRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControlRow)
            End If

            drControlRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            ' Every TBLCONTROL column except AcctCharge is refreshed from a hidden input.
            ' AcctCharge keeps whatever it held before.
            drControlRow("Address") = HDNAddressHdn.Value.ToString
            drControlRow("BusnsDate") = HDNBusnsDate.Value.ToString
            drControlRow("MnuID") = HDNMnuID.Value.ToString
            drControlRow("ScrMVal") = HDNScrMVal.Value.ToString
            drControlRow("OprBrId") = HDNOprBrId.Value.ToString
            drControlRow("AddressRdOnly") = HDNAddressRdOnly.Value.ToString
            drControlRow("ImageHdn") = HDNImageHdn.Value.ToString
            drControlRow("NewCusID") = HDNNewCusID.Value.ToString
            drControlRow("AutoNum") = HDNAutoNum.Value.ToString
            drControlRow("ShrType") = HDNShrType.Value.ToString
            drControlRow("ConstypeHdn") = HDNConstypeHdn.Value.ToString
            drControlRow = Nothing

            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                drSchemeAcctMasterRow = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drSchemeAcctMasterRow)
            End If

            ' For this table and the next five, the code only makes sure row 0 exists. None of
            ' their columns are written, so they go into the request as they already stand.
            drSchemeAcctMasterRow = dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
            drSchemeAcctMasterRow = Nothing

            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                drChargeTypesRow = dsFlds.Tables("CUS_tAcctCharges").NewRow()
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drChargeTypesRow)
            End If

            drChargeTypesRow = dsFlds.Tables("CUS_tAcctCharges").Rows(0)
            drChargeTypesRow = Nothing

            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                drMemTypesDtlRow = dsFlds.Tables("CUS_tMemTypes").NewRow()
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drMemTypesDtlRow)
            End If

            drMemTypesDtlRow = dsFlds.Tables("CUS_tMemTypes").Rows(0)
            drMemTypesDtlRow = Nothing

            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                drIDTypesDtlRow = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drIDTypesDtlRow)
            End If

            drIDTypesDtlRow = dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
            drIDTypesDtlRow = Nothing

            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                drGeneralDeclRow = dsFlds.Tables("CUS_tGeneral").NewRow()
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drGeneralDeclRow)
            End If

            drGeneralDeclRow = dsFlds.Tables("CUS_tGeneral").Rows(0)
            drGeneralDeclRow = Nothing

            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                drDependentRow = dsFlds.Tables("CUS_tDependentDetl").NewRow()
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drDependentRow)
            End If

            drDependentRow = dsFlds.Tables("CUS_tDependentDetl").Rows(0)
            drDependentRow = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drTBLCONTROLDEFDRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCONTROLDEFDRow)
            End If

            ' All four TBLCONTROLDEF columns are overwritten from hidden inputs on every call.
            drTBLCONTROLDEFDRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            drTBLCONTROLDEFDRow("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drTBLCONTROLDEFDRow("URL") = HDN_URL.Value.ToString
            drTBLCONTROLDEFDRow("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drTBLCONTROLDEFDRow("DisableAll") = HDNDisableAll.Value.ToString

            drTBLCONTROLDEFDRow = Nothing
            ' Ensures TBLOMTASK has its row before the whole dataset is handed to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drTBLOMTASKRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTBLOMTASKRow)
            End If
            ' Runs last, after all control values have been copied, so each request function
            ' reaches FnChangeColValues and the request build only after this call.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
