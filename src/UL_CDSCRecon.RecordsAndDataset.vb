' Moves a customer-record screen's values between its web controls and a multi-table DataSet, and
' runs record actions against a backend through that DataSet. FnInitDataset builds dsFlds with
' named tables that each hold one row. FnAssignToDataset copies control values into row 0 of those
' tables. The five action methods turn ColnEntVar and dsFlds into XML, pass it to objOMan, and
' load the returned XML back into the same objects, and FnRetriveFromDs then writes row 0 values
' back into the controls. Because every method looks tables up by name in dsFlds, dsFlds must be
' built before any of them runs.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports WELLENIX.BaseService.DTO
Imports WELLENIX.BaseService.ServiceContracts
Imports System.Web.Script.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Web.UI.WebControls.WebControl
Imports WELNONOFRW.ExceptionHandlers
Imports WELLENIX.BaseService.ServiceContractsCustomer
Imports OM_CustInfo.OM_CustInfo
Imports WELLENIX.BaseService.DTOCustomer


Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fetch cycle: copy the page into dsFlds, stamp evDateTime, send the XML to
    ''' objOMan.FnFetchFrmDB, reload ColnEntVar and dsFlds from the reply, and return the reply's
    ''' first element. The order matters. The outgoing XML is built from dsFlds, so
    ''' FnAssignToDataset must run first. FnExecuteTask runs last, so it sees the reloaded data
    ''' rather than the values that were sent.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim StrReturn As String()
            ' Without this call the request would carry whatever dsFlds held from the previous
            ' cycle instead of the current control values.
            FnAssignToDataset()

            ' The stamp is written after the page values are copied and before the XML is built,
            ' so each request carries the moment it was sent.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' FnFetchFrmDB returns a string array. Element 1 is handed to FuncGetXMLString as the
            ' reply XML, and element 0 becomes this function's result. An array with fewer than
            ' two elements raises IndexOutOfRangeException, which the Catch below passes on.
            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Loads the reply into the same ColnEntVar and dsFlds that built the request,
            ' overwriting their contents; FnRetriveFromDs can later show the new values on the
            ' page.
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Assigning to the function name sets the return value without leaving, so
            ' FnExecuteTask below still runs before the result reaches the caller.
            FnRetValues = StrReturn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the same steps and the same FnFetchFrmDB call as FnRetValues. The request differs only
    ''' by what dsFlds and ColnEntVar already hold, so any change to the shared sequence has to be
    ''' repeated in each copy.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim StrReturn As String()
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrReturn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same copy, stamp, fetch, reload and task sequence as FnRetValues. Any result specific to
    ''' history comes from the data sent or from the backend, not from a different call made here.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim StrReturn As String()
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrReturn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues, written without blank lines. It calls FnFetchFrmDB with the
    ''' same arguments.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim StrReturn As String()
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrReturn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Delete cycle: identical to the fetch methods except that the XML goes to
    ''' objOMan.FnDeleteFrmDB. The reply is read the same way: element 1 reloads dsFlds and
    ''' ColnEntVar, and element 0 is returned.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim StrReturn As String()
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' The delete request carries all of dsFlds as FnAssignToDataset left it, not only the
            ' key columns, together with blnAllowOverride.
            StrReturn = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrReturn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one separator-joined string in session state under the screen id plus "CALLED". It
    ''' holds four parts, each followed by StrSeperator: the screen id, the letter E, the stored
    ''' PrntTlBarAXN value for that screen, and the branch id text. With separator S, screen id X,
    ''' toolbar value T and branch B the result is XSESTSBS. The function sets no return value, so
    ''' it returns Nothing and callers rely only on the session change.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try
            ' The screen id is taken from the page's hidden query-string field by FnRetPageHdnVal
            ' with index 2. Both session keys below are prefixed with it, so different screens in
            ' one session do not overwrite each other.
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Plain assignment, not +=, so any earlier value under this key is discarded before
            ' the parts are appended.
            Session(ScrId & "CALLED") = ScrId & StrSeperator
            Session(ScrId & "CALLED") += "E" & StrSeperator
            ' Reads another session entry that is keyed by the same screen id; this method does
            ' not set it.
            Session(ScrId & "CALLED") += Session(ScrId & "PrntTlBarAXN") + StrSeperator
            ' The branch id is taken live from the TXTBrId control, not from dsFlds, so it
            ' reflects the control at the moment of the call.
            Session(ScrId & "CALLED") += DirectCast(TXTBrId, TextBox).Text.ToString & StrSeperator

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the DataSet shape that every other method in this class depends on: a new dsFlds with
    ''' fixed table and column names. Each table receives exactly one blank row. Calling it again
    ''' replaces dsFlds entirely and discards any loaded values.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dcwCustInfo As DataColumnCollection
            Dim drwCustInfo As DataRow
            ' A new DataSet is created on each call, so references held to the previous dsFlds no
            ' longer see later changes.
            dsFlds = New DataSet
            With dsFlds
                ' If the DataSet is written as XML, this name becomes the root element.
                .DataSetName = "DETAIL"

                .Tables.Add("CUS_tCusMst")
                ' The row is added before its columns. Columns added to a table that already has
                ' rows give those rows the column default, which is DBNull here. FnChkDBNull is
                ' used later because of those nulls.
                drwCustInfo = .Tables("CUS_tCusMst").NewRow()
                .Tables("CUS_tCusMst").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tCusMst").Columns
                With dcwCustInfo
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
                    ' One of the few non-string columns in these tables. Assigning a value that
                    ' cannot be converted to Double raises an exception instead of storing text.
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
                End With

                ' TBLCONTROL holds screen state from hidden fields rather than customer data.
                ' FnAssignToDataset and FnRetriveFromDs move its columns to and from the HDN
                ' controls by matching names, except AcctCharge, which neither method touches.
                .Tables.Add("TBLCONTROL")
                drwCustInfo = .Tables("TBLCONTROL").NewRow()
                .Tables("TBLCONTROL").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("TBLCONTROL").Columns
                With dcwCustInfo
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

                'CUS_tShrAcctMst fields
                .Tables.Add("CUS_tShrAcctMst")
                drwCustInfo = .Tables("CUS_tShrAcctMst").NewRow()
                .Tables("CUS_tShrAcctMst").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tShrAcctMst").Columns
                With dcwCustInfo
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

                .Tables.Add("CUS_tAcctCharges")
                drwCustInfo = .Tables("CUS_tAcctCharges").NewRow()
                .Tables("CUS_tAcctCharges").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tAcctCharges").Columns
                With dcwCustInfo
                    .Add("ChargeId", Type.GetType("System.String"))
                End With

                .Tables.Add("CUS_tMemTypes")
                drwCustInfo = .Tables("CUS_tMemTypes").NewRow()
                .Tables("CUS_tMemTypes").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tMemTypes").Columns
                With dcwCustInfo
                    .Add("Description_GrdXml", Type.GetType("System.String"))
                    .Add("Description_TotXml", Type.GetType("System.String"))
                    .Add("Description_DelRows", Type.GetType("System.String"))
                    ' The record-count column is Int32, while its companion grid, total and
                    ' deleted-rows columns hold text.
                    .Add("Description_GridRecCnt", Type.GetType("System.Int32"))
                End With

                .Tables.Add("CUS_tMemSubmittedId")
                drwCustInfo = .Tables("CUS_tMemSubmittedId").NewRow()
                .Tables("CUS_tMemSubmittedId").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tMemSubmittedId").Columns
                With dcwCustInfo
                    .Add("DIdShrtDescr", Type.GetType("System.String"))
                    .Add("IdShrtDescr", Type.GetType("System.String"))
                    .Add("IdNo", Type.GetType("System.String"))
                End With

                .Tables.Add("CUS_tGeneral")
                drwCustInfo = .Tables("CUS_tGeneral").NewRow()
                .Tables("CUS_tGeneral").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tGeneral").Columns
                With dcwCustInfo
                    .Add("Detail_GrdXml", Type.GetType("System.String"))
                    .Add("Detail_TotXml", Type.GetType("System.String"))
                    .Add("Detail_DelRows", Type.GetType("System.String"))
                    .Add("Detail_GridRecCnt", Type.GetType("System.Int32"))
                End With

                .Tables.Add("CUS_tDependentDetl")
                drwCustInfo = .Tables("CUS_tDependentDetl").NewRow()
                .Tables("CUS_tDependentDetl").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("CUS_tDependentDetl").Columns
                With dcwCustInfo
                    .Add("Title", Type.GetType("System.String"))
                    .Add("Initial_CUS_tDependentDetl", Type.GetType("System.String"))
                    .Add("DepndLName", Type.GetType("System.String"))
                    .Add("DepndReln", Type.GetType("System.String"))
                    .Add("DepndDOB", Type.GetType("System.String"))
                End With

                ' TBLCONTROLDEF holds four values from hidden controls, mapped both ways by
                ' FnAssignToDataset and FnRetriveFromDs.
                .Tables.Add("TBLCONTROLDEF")
                drwCustInfo = .Tables("TBLCONTROLDEF").NewRow()
                .Tables("TBLCONTROLDEF").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("TBLCONTROLDEF").Columns
                With dcwCustInfo
                    .Add("HDU_PK_ID", Type.GetType("System.String"))
                    .Add("URL", Type.GetType("System.String"))
                    .Add("DynTlBrChange", Type.GetType("System.String"))
                    .Add("DisableAll", Type.GetType("System.String"))
                End With

                ' TBLOMTASK has one column per control property: id, enable, visible, read-only,
                ' row hide, clear and focus. ProcClearOMTaskDS is applied to it before a request,
                ' and FnGetOMTaskGroup reads it after a reply.
                .Tables.Add("TBLOMTASK")
                drwCustInfo = .Tables("TBLOMTASK").NewRow()
                .Tables("TBLOMTASK").Rows.Add(drwCustInfo)
                dcwCustInfo = .Tables("TBLOMTASK").Columns
                With dcwCustInfo
                    .Add("CTLID", Type.GetType("System.String"))
                    .Add("ENABLE", Type.GetType("System.String"))
                    .Add("VISIBLE", Type.GetType("System.String"))
                    .Add("READONLY", Type.GetType("System.String"))
                    .Add("ROWHIDE", Type.GetType("System.String"))
                    .Add("CLEARCTL", Type.GetType("System.String"))
                    .Add("FOCUSTOCTRL", Type.GetType("System.String"))
                End With
            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies control values into row 0 of dsFlds tables before a request. It assumes FnInitDataset
    ''' or a reply has already created every named table, because a missing table name raises an
    ''' error here. Each table first gets a row if it is empty, so that Rows(0) below cannot fail
    ''' after a reply that came back with no rows for that table.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim drwCustInfo As DataRow

            ' The guard checks for zero or fewer rows, so a table that already holds several rows
            ' keeps them all and only row 0 is written.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drwCustInfo)
            End If
            ' From the customer master only the two branch columns are taken from the page. Every
            ' other column keeps whatever the last reply or earlier assignment left in row 0.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = DTXTBrId.Text.ToString
                ' DTXTBrId and TXTBrId both feed the request, going into DBrId and BrId
                ' respectively.
                .Item("BrId") = DirectCast(TXTBrId, TextBox).Text.ToString

            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drwCustInfo)
            End If
            ' Each hidden field's Value string overwrites its column, so an empty hidden field
            ' sends an empty string, not DBNull.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Address") = (CType(HDNAddressHdn, HtmlInputHidden).Value).ToString.ToString
                .Item("BusnsDate") = (CType(HDNBusnsDate, HtmlInputHidden).Value).ToString.ToString
                .Item("MnuID") = (CType(HDNMnuID, HtmlInputHidden).Value).ToString.ToString
                .Item("ScrMVal") = (CType(HDNScrMVal, HtmlInputHidden).Value).ToString.ToString
                .Item("OprBrId") = (CType(HDNOprBrId, HtmlInputHidden).Value).ToString.ToString
                .Item("AddressRdOnly") = (CType(HDNAddressRdOnly, HtmlInputHidden).Value).ToString.ToString
                .Item("ImageHdn") = (CType(HDNImageHdn, HtmlInputHidden).Value).ToString.ToString
                .Item("NewCusID") = (CType(HDNNewCusID, HtmlInputHidden).Value).ToString.ToString
                .Item("AutoNum") = (CType(HDNAutoNum, HtmlInputHidden).Value).ToString.ToString
                .Item("ShrType") = (CType(HDNShrType, HtmlInputHidden).Value).ToString.ToString
                .Item("ConstypeHdn") = (CType(HDNConstypeHdn, HtmlInputHidden).Value).ToString.ToString

            End With
            ' For this table and the next several, the code only makes sure row 0 exists and sets
            ' no columns. Their values come unchanged from the previous reply or stay DBNull.
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
            End With

            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tAcctCharges").NewRow()
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drwCustInfo)
            End If

            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)

            End With

            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tMemTypes").NewRow()
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
            End With
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
            End With
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tGeneral").NewRow()
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tGeneral").Rows(0)
            End With
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("CUS_tDependentDetl").NewRow()
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drwCustInfo)
            End If
            ' The definition values are read back from the same hidden fields that FnRetriveFromDs
            ' fills, so they survive postbacks as long as those fields keep their values.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = (CType(HDN_HDU_PK_ID, HtmlInputHidden).Value).ToString
                .Item("URL") = (CType(HDN_URL, HtmlInputHidden).Value).ToString
                .Item("DynTlBrChange") = (CType(HdnDynTlBrChange, HtmlInputHidden).Value).ToString
                .Item("DisableAll") = (CType(HDNDisableAll, HtmlInputHidden).Value).ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drwCustInfo = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drwCustInfo)
            End If
            ' The task table is cleared after the row is ensured and before any request is built,
            ' so control instructions from the previous reply are not sent back.
            Call ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverse of FnAssignToDataset, run after a reply: it writes status text and row 0 values from
    ''' dsFlds into the page controls. Empty tables get a blank row first, so a sparse reply leaves
    ''' controls with whatever FnChkDBNull returns for DBNull rather than raising an error.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' The four status-bar cells are filled through FnRtnColValue by entity-variable name,
            ' not from dsFlds tables.
            CType(sbRecStatus, HtmlTableCell).InnerText = FnRtnColValue("evRecStatus")
            CType(sbRecModifiedStatus, HtmlTableCell).InnerText = FnRtnColValue("evRecModifiedStatus")
            CType(sbModifiedBy, HtmlTableCell).InnerText = FnRtnColValue("evModifiedBy")
            CType(sbModifiedDate, HtmlTableCell).InnerText = FnRtnColValue("evModifiedDate")
            ' Adding a row here changes dsFlds itself, so the next FnAssignToDataset call finds
            ' the row already present.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                DTXTBrId.Text = FnChkDBNull(.Item("DBrId"), "String")
                DirectCast(TXTBrId, TextBox).Text = FnChkDBNull(.Item("BrId"), "String")

                ' CheckSum and SNo are shown in hidden fields but are not copied back by
                ' FnAssignToDataset. On the next request they travel only as they already stand in
                ' row 0 of dsFlds.
                HDNCheckSum.Value = FnChkDBNull(.Item("CheckSum"), "String")
                HDNSNo.Value = FnChkDBNull(.Item("SNo"), "String")

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drwCustInfo)
            End If
            ' Mirror of the TBLCONTROL block in FnAssignToDataset, with the same columns and
            ' controls, so values survive a request and reply cycle.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                CType(HDNAddressHdn, HtmlInputHidden).Value = FnChkDBNull(.Item("Address"), "String")
                CType(HDNBusnsDate, HtmlInputHidden).Value = FnChkDBNull(.Item("BusnsDate"), "String")
                CType(HDNMnuID, HtmlInputHidden).Value = FnChkDBNull(.Item("MnuID"), "String")
                CType(HDNScrMVal, HtmlInputHidden).Value = FnChkDBNull(.Item("ScrMVal"), "String")
                CType(HDNOprBrId, HtmlInputHidden).Value = FnChkDBNull(.Item("OprBrId"), "String")
                CType(HDNAddressRdOnly, HtmlInputHidden).Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
                CType(HDNImageHdn, HtmlInputHidden).Value = FnChkDBNull(.Item("ImageHdn"), "String")
                CType(HDNNewCusID, HtmlInputHidden).Value = FnChkDBNull(.Item("NewCusID"), "String")
                CType(HDNAutoNum, HtmlInputHidden).Value = FnChkDBNull(.Item("AutoNum"), "String")
                CType(HDNShrType, HtmlInputHidden).Value = FnChkDBNull(.Item("ShrType"), "String")
                CType(HDNConstypeHdn, HtmlInputHidden).Value = FnChkDBNull(.Item("ConstypeHdn"), "String")
            End With
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drwCustInfo)
            End If
            ' For these tables, as in FnAssignToDataset, only the row is ensured. No control is
            ' filled from them here.
            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
            End With

            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tAcctCharges").NewRow()
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)
            End With

            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tMemTypes").NewRow()
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
            End With
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)

            End With
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tGeneral").NewRow()
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tGeneral").Rows(0)
            End With

            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("CUS_tDependentDetl").NewRow()
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drwCustInfo)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' These four hidden fields are the source FnAssignToDataset reads for
                ' TBLCONTROLDEF, so setting them here carries the server's values into the next
                ' request.
                CType(HDN_HDU_PK_ID, HtmlInputHidden).Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                CType(HDN_URL, HtmlInputHidden).Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                CType(HDNDisableAll, HtmlInputHidden).Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drwCustInfo As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drwCustInfo)
            End If
            ' Runs after all controls are filled, so the control instructions read from TBLOMTASK
            ' act on the values just placed on the page.
            Call FnGetOMTaskGroup(dsFlds)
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
