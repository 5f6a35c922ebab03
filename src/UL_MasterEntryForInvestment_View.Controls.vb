' Binds the page's investment fields (security, institution, dates, units, price, ROI) to an
' in-memory dataset dsFlds and drives its round trips to the server layer. FnInitDataset builds
' three single-row tables of string columns. FnAssignToDataset copies the controls into row 0,
' FnRetriveFromDs copies row 0 back, and the clear and enable routines act on the same set of
' fields. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs stamp evDateTime,
' serialise dsFlds through objXmlMsg, send it via objOMan, parse the reply into dsFlds and then
' run FnExecuteTask. dsFlds is the shared state, so FnInitDataset must run before any other method
' touches it.
Imports System.Data
Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.Security
Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page
#Region "Page Specific Functions"

    ''' <summary>
    ''' Builds a new dsFlds named DETAIL with the tables TBLCONTROL, TBLCONTROLDEF and TBLOMTASK,
    ''' replacing any dataset held before. Every column is typed String, so dates, amounts and
    ''' periods are kept as text and nothing is parsed or validated here.
    ''' </summary>
    Public Function FnInitDataset()

        ' ** Update date: 31 Oct 2005
        ' ** Function : 
        ' ** Initialises dataset with tables and columns
        Try

            Dim drowCurrent As DataRow
            Dim dcolCurrent As DataColumnCollection

            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("TBLCONTROL")
            ' The single row is added before any column exists, and columns added afterward still
            ' apply to it. Each table therefore ends with exactly one row whose cells are all
            ' DBNull until a later method writes them.
            drowCurrent = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drowCurrent)
            dcolCurrent = dsFlds.Tables("TBLCONTROL").Columns
            With dcolCurrent
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("NameOfSecurity", System.Type.GetType("System.String"))
                .Add("NameOftheInstitution", System.Type.GetType("System.String"))
                .Add("Address", System.Type.GetType("System.String"))
                .Add("DateOfIssue", System.Type.GetType("System.String"))
                .Add("DateOfPurchase", System.Type.GetType("System.String"))
                .Add("PeriodInDays", System.Type.GetType("System.String"))
                .Add("PeriodInMonths", System.Type.GetType("System.String"))
                .Add("PeriodInYears", System.Type.GetType("System.String"))
                .Add("NoOfUnits", System.Type.GetType("System.String"))
                .Add("FaceValue", System.Type.GetType("System.String"))
                .Add("Price", System.Type.GetType("System.String"))
                .Add("AmtOfInvestment", System.Type.GetType("System.String"))
                .Add("TxnDate", System.Type.GetType("System.String"))
                .Add("ROI", System.Type.GetType("System.String"))
                .Add("InterestParametes", System.Type.GetType("System.String"))
                .Add("DateOfMaturity", System.Type.GetType("System.String"))
                .Add("AddHdn", System.Type.GetType("System.String"))
                .Add("AddRdOnly", System.Type.GetType("System.String"))
                .Add("intparameters", System.Type.GetType("System.String"))

            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            drowCurrent = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowCurrent)
            dcolCurrent = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcolCurrent
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With


            dsFlds.Tables.Add("TBLOMTASK")
            drowCurrent = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drowCurrent)
            dcolCurrent = dsFlds.Tables("TBLOMTASK").Columns
            With dcolCurrent
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With

        Catch

            ' Rethrows the caught exception unchanged, so the caller sees the original error and
            ' stack; every method below follows the same pattern.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of TBLCONTROL and TBLCONTROLDEF, and is the
    ''' first step of every server call except FnPageInitFuncs. It mirrors FnRetriveFromDs, so a
    ''' field added to one must also be added to the other and to FnInitDataset, FnClearCtls and
    ''' FnClearDataset.
    ''' </summary>
    Public Function FnAssignToDataset()

        Try

            Dim drowCurrent As DataRow

            With dsFlds
                ' Recreates row 0 if the table has no rows, so the Rows(0) lookup below does not
                ' fail on an empty table; the other methods repeat this guard for each table.
                If .Tables("TBLCONTROL").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLCONTROL").NewRow()
                    .Tables("TBLCONTROL").Rows.Add(drowCurrent)
                End If
                drowCurrent = .Tables("TBLCONTROL").Rows(0)
                drowCurrent("AcctID") = CType(TXTAcctID, TextBox).Text.ToString
                drowCurrent("NameOfSecurity") = CType(TXTNameOfSecurity, TextBox).Text.ToString
                drowCurrent("NameOftheInstitution") = CType(TXTNameOftheInstitution, TextBox).Text.ToString
                ' Address is read from the hidden field HDNAddHdn rather than from a text box, and
                ' intparameters likewise comes from a hidden field; FnRetriveFromDs writes both
                ' back to the same hidden fields.
                drowCurrent("Address") = HDNAddHdn.Value.ToString
                drowCurrent("DateOfIssue") = CType(TXTDateOfIssue, TextBox).Text.ToString
                drowCurrent("DateOfPurchase") = CType(TXTDateOfPurchase, TextBox).Text.ToString
                drowCurrent("PeriodInDays") = CType(TXTPeriodInDays, TextBox).Text.ToString
                drowCurrent("PeriodInMonths") = CType(TXTPeriodInMonths, TextBox).Text.ToString
                drowCurrent("PeriodInYears") = CType(TXTPeriodInYears, TextBox).Text.ToString
                drowCurrent("NoOfUnits") = CType(TXTNoOfUnits, TextBox).Text.ToString
                drowCurrent("FaceValue") = CType(TXTFaceValue, TextBox).Text.ToString
                drowCurrent("Price") = CType(TXTPrice, TextBox).Text.ToString
                drowCurrent("AmtOfInvestment") = CType(TXTAmtOfInvestment, TextBox).Text.ToString
                drowCurrent("TxnDate") = CType(TXTTxnDate, TextBox).Text.ToString
                drowCurrent("ROI") = CType(TXTROI, TextBox).Text.ToString
                drowCurrent("DateOfMaturity") = CType(TXTDateOfMaturity, TextBox).Text.ToString
                drowCurrent("intparameters") = HDNintparameters.Value.ToString
            End With


            With dsFlds
                If .Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLCONTROLDEF").NewRow()
                    .Tables("TBLCONTROLDEF").Rows.Add(drowCurrent)
                End If
                drowCurrent = .Tables("TBLCONTROLDEF").Rows(0)
                drowCurrent("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                drowCurrent("URL") = HDN_URL.Value.ToString
                drowCurrent("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                drowCurrent("DisableAll") = HDNDisableAll.Value.ToString
            End With

            With dsFlds
                If .Tables("TBLOMTASK").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLOMTASK").NewRow()
                    .Tables("TBLOMTASK").Rows.Add(drowCurrent)
                End If
                ' TBLOMTASK is not filled from controls. Once it has a row, the whole dataset is
                ' passed to ProcClearOMTaskDS.
                ProcClearOMTaskDS(dsFlds) ' ** Proc writtent to refresh task ds
            End With

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Works in the reverse direction to FnAssignToDataset. It shows the FnRtnColValue status
    ''' values in the sb elements, pushes row 0 of TBLCONTROL and TBLCONTROLDEF back into the
    ''' controls, and finally hands the dataset to FnGetOMTaskGroup.
    ''' </summary>
    Public Function FnRetriveFromDs()

        Try

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim drowCurrent As DataRow

            With dsFlds
                If .Tables("TBLCONTROL").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLCONTROL").NewRow()
                    .Tables("TBLCONTROL").Rows.Add(drowCurrent)
                End If
                drowCurrent = .Tables("TBLCONTROL").Rows(0)
                ' Each cell passes through FnChkDBNull with "String" because a row made by
                ' FnInitDataset, or one recreated by the guard above, holds DBNull in every column
                ' until it is written.
                CType(TXTAcctID, TextBox).Text = FnChkDBNull(drowCurrent("AcctID"), "String")
                CType(TXTNameOfSecurity, TextBox).Text = FnChkDBNull(drowCurrent("NameOfSecurity"), "String")
                CType(TXTNameOftheInstitution, TextBox).Text = FnChkDBNull(drowCurrent("NameOftheInstitution"), "String")
                CType(TXTDateOfIssue, TextBox).Text = FnChkDBNull(drowCurrent("DateOfIssue"), "String")
                CType(TXTDateOfPurchase, TextBox).Text = FnChkDBNull(drowCurrent("DateOfPurchase"), "String")
                CType(TXTPeriodInDays, TextBox).Text = FnChkDBNull(drowCurrent("PeriodInDays"), "String")
                CType(TXTPeriodInMonths, TextBox).Text = FnChkDBNull(drowCurrent("PeriodInMonths"), "String")
                CType(TXTPeriodInYears, TextBox).Text = FnChkDBNull(drowCurrent("PeriodInYears"), "String")
                CType(TXTNoOfUnits, TextBox).Text = FnChkDBNull(drowCurrent("NoOfUnits"), "String")
                CType(TXTFaceValue, TextBox).Text = FnChkDBNull(drowCurrent("FaceValue"), "String")
                CType(TXTPrice, TextBox).Text = FnChkDBNull(drowCurrent("Price"), "String")
                CType(TXTAmtOfInvestment, TextBox).Text = FnChkDBNull(drowCurrent("AmtOfInvestment"), "String")
                CType(TXTTxnDate, TextBox).Text = FnChkDBNull(drowCurrent("TxnDate"), "String")
                CType(TXTROI, TextBox).Text = FnChkDBNull(drowCurrent("ROI"), "String")
                CType(TXTDateOfMaturity, TextBox).Text = FnChkDBNull(drowCurrent("DateOfMaturity"), "String")
                HDNAddHdn.Value = FnChkDBNull(drowCurrent("Address"), "String")
                HDNintparameters.Value = FnChkDBNull(drowCurrent("intparameters"), "String")
            End With

            With dsFlds
                If .Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLCONTROLDEF").NewRow()
                    .Tables("TBLCONTROLDEF").Rows.Add(drowCurrent)
                End If
                drowCurrent = .Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(drowCurrent("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(drowCurrent("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(drowCurrent("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(drowCurrent("DisableAll"), "String")
            End With

            With dsFlds
                If .Tables("TBLOMTASK").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLOMTASK").NewRow()
                    .Tables("TBLOMTASK").Rows.Add(drowCurrent)
                End If
                ' Runs last, after every text box and hidden field already holds the values from
                ' row 0.
                FnGetOMTaskGroup(dsFlds)
            End With

        Catch
            Throw

        End Try

    End Function

#End Region


#Region "Clear functions"


    ''' <summary>
    ''' The body is empty, so calling it changes nothing; the other empty Parent, Key and Sub
    ''' routines below behave the same way.
    ''' </summary>
    Public Function FnClearParentFrmCtls()

        Try

        Catch

            Throw

        End Try

    End Function


    ''' <summary>
    ''' Blanks every text box and hidden field that FnAssignToDataset reads, so an assign right
    ''' after this call writes empty strings into row 0. The dataset itself is left as it is,
    ''' because FnClearDataset handles that.
    ''' </summary>
    Public Function FnClearCtls()

        Try
            CType(TXTAcctID, TextBox).Text = ""
            CType(TXTNameOfSecurity, TextBox).Text = ""
            CType(TXTNameOftheInstitution, TextBox).Text = ""
            CType(TXTDateOfIssue, TextBox).Text = ""
            CType(TXTDateOfPurchase, TextBox).Text = ""
            CType(TXTPeriodInDays, TextBox).Text = ""
            CType(TXTPeriodInMonths, TextBox).Text = ""
            CType(TXTPeriodInYears, TextBox).Text = ""
            CType(TXTNoOfUnits, TextBox).Text = ""
            CType(TXTFaceValue, TextBox).Text = ""
            CType(TXTPrice, TextBox).Text = ""
            CType(TXTAmtOfInvestment, TextBox).Text = ""
            CType(TXTTxnDate, TextBox).Text = ""
            CType(TXTROI, TextBox).Text = ""
            CType(TXTDateOfMaturity, TextBox).Text = ""
            HDNintparameters.Value = ""
            HDNAddHdn.Value = ""
            ' ** Clear the HDU hidden fields
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch

            Throw

        End Try

    End Function


    Public Function FnClearParentFrmKeyCtls()

        Try

        Catch

            Throw

        End Try

    End Function

    Public Function FnClearKeyCtls()

        Try

        Catch

            Throw

        End Try

    End Function

#End Region

#Region "Enable disable fields"

    Public Function FnFocusToFirstCtl()

        Try
            ' ** Focus to the first required control. Only enabled controls can receive focus
            ' ** If the control receiving focus is in the key frame this function and the 
            ' end of function FnFocusToFirstKCtl need not be changed.
            If IsChildPage Then
                ' Both branches run the same check, so a child page and a standalone page both
                ' focus TXTAcctID.
                If CType(TXTAcctID, WebControl).Enabled Then SetFocus("TXTAcctID")
            Else
                If CType(TXTAcctID, WebControl).Enabled Then SetFocus("TXTAcctID")
            End If
        Catch

            Throw

        End Try

    End Function


    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function


    ''' <summary>
    ''' Sets the enabled state of every editable field. ADDAddress and BTNInterestParametes expose
    ''' Disabled instead of Enabled, so the flag is inverted for them: Enabled = True gives Disabled
    ''' = False.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)

        Try
            CType(TXTAcctID, WebControl).Enabled = Enabled
            CType(TXTNameOfSecurity, WebControl).Enabled = Enabled
            CType(TXTNameOftheInstitution, WebControl).Enabled = Enabled
            ADDAddress.Disabled = Not Enabled
            CType(TXTDateOfIssue, WebControl).Enabled = Enabled
            CType(TXTDateOfPurchase, WebControl).Enabled = Enabled
            CType(TXTPeriodInDays, WebControl).Enabled = Enabled
            CType(TXTPeriodInMonths, WebControl).Enabled = Enabled
            CType(TXTPeriodInYears, WebControl).Enabled = Enabled
            CType(TXTNoOfUnits, WebControl).Enabled = Enabled
            CType(TXTFaceValue, WebControl).Enabled = Enabled
            CType(TXTPrice, WebControl).Enabled = Enabled
            CType(TXTAmtOfInvestment, WebControl).Enabled = Enabled
            CType(TXTTxnDate, WebControl).Enabled = Enabled
            CType(TXTROI, WebControl).Enabled = Enabled
            BTNInterestParametes.Disabled = Not Enabled
            CType(TXTDateOfMaturity, WebControl).Enabled = Enabled
        Catch

            Throw

        End Try

    End Function


    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function


    ''' <summary>
    ''' Toggles only the two HTML buttons, which FnEnableCtls also sets along with the text boxes.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)

        Try
            ADDAddress.Disabled = Not Enabled
            BTNInterestParametes.Disabled = Not Enabled
        Catch

            Throw

        End Try

    End Function


    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function


    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function


    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try

        Catch

            Throw

        End Try

    End Function

#End Region

    ''' <summary>
    ''' When SetXml is True, copies one cell from row 0 of the named table into Hdnxml; with False
    ''' nothing happens. For example, ("Address", "TBLCONTROL", True) puts the stored address text
    ''' into Hdnxml. The table must exist and have a row, the column name must match, and the cell
    ''' should hold text, since a DBNull cell cannot convert to the String Value.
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


    ''' <summary>
    ''' Resets row 0 of TBLCONTROL and TBLCONTROLDEF to empty strings rather than DBNull. It also
    ''' clears InterestParametes, which FnAssignToDataset does not set, while AddHdn and AddRdOnly
    ''' keep whatever they held.
    ''' </summary>
    Public Function FnClearDataset()

        Try

            Dim drowCurrent As DataRow

            With dsFlds
                If .Tables("TBLCONTROL").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLCONTROL").NewRow()
                    .Tables("TBLCONTROL").Rows.Add(drowCurrent)
                End If
                drowCurrent = .Tables("TBLCONTROL").Rows(0)
                drowCurrent("AcctID") = ""
                drowCurrent("NameOfSecurity") = ""
                drowCurrent("NameOftheInstitution") = ""
                drowCurrent("Address") = ""
                drowCurrent("DateOfIssue") = ""
                drowCurrent("DateOfPurchase") = ""
                drowCurrent("PeriodInDays") = ""
                drowCurrent("PeriodInMonths") = ""
                drowCurrent("PeriodInYears") = ""
                drowCurrent("NoOfUnits") = ""
                drowCurrent("FaceValue") = ""
                drowCurrent("Price") = ""
                drowCurrent("AmtOfInvestment") = ""
                drowCurrent("TxnDate") = ""
                drowCurrent("ROI") = ""
                drowCurrent("InterestParametes") = ""
                drowCurrent("DateOfMaturity") = ""
                drowCurrent("intparameters") = ""
            End With


            With dsFlds
                If .Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLCONTROLDEF").NewRow()
                    .Tables("TBLCONTROLDEF").Rows.Add(drowCurrent)
                End If
                drowCurrent = .Tables("TBLCONTROLDEF").Rows(0)
                drowCurrent("HDU_PK_ID") = ""
                drowCurrent("URL") = ""
                drowCurrent("DynTlBrChange") = ""
                drowCurrent("DisableAll") = ""
            End With

            With dsFlds
                If .Tables("TBLOMTASK").Rows.Count <= 0 Then
                    drowCurrent = .Tables("TBLOMTASK").NewRow()
                    .Tables("TBLOMTASK").Rows.Add(drowCurrent)
                End If
                ProcClearOMTaskDS(dsFlds) ' ** Proc writtent to refresh task ds
            End With

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' On a child page the parent-frame controls are always disabled, whatever ShwNonKeyflds says;
    ''' on other pages they follow the flag. The page's own fields always follow the flag, and focus
    ''' moves to the first field only when enabling, because a disabled control cannot take focus.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try

            ' ** When a subkey input or other controls are on the page
            ' ** put them here
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
            End If

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)

            If ShwNonKeyflds Then FnFocusToFirstCtl()

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Both branches hold only comments, so the call has no effect on either page type.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()

        Try
            ' ** Focus to the first required control. Only enabled controls can receive focus
            ' ** If the control receiving focus is in the key frame this function and the 
            ' end of function FnFocusToFirstCtl need not be changed.
            If IsChildPage Then
                ' FOCUS OF CONTROL
            Else
                ' FOCUS OF CONTROL
            End If
        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Performs a full round trip to the server layer. Controls go into dsFlds, evDateTime is
    ''' stamped, and the dataset is serialised by FuncSetXMLString and passed to FnSetToDB. The
    ''' reply array must have at least two entries: entry 1 is parsed back into dsFlds and entry 0
    ''' is returned. FnExecuteTask(False) runs last, after the reply has been parsed.
    ''' </summary>
    Public Function FnExecuteValues()

        Try
            ' Must come first, because without it the XML would carry whatever dsFlds held from
            ' the previous round trip instead of what is in the controls now.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)


            Dim strOutArr() As String
            strOutArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' Parses entry 1 of the reply into dsFlds. This method does not update the controls
            ' itself, so showing the returned values needs a separate call to FnRetriveFromDs.
            objXmlMsg.FuncGetXMLString(strOutArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = strOutArr(0)

            FnExecuteTask(False)

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Follows exactly the same steps as FnExecuteValues, including the FnSetToDB call, and returns
    ''' entry 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()

        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)


            Dim strOutArr() As String
            strOutArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOutArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = strOutArr(0)

            FnExecuteTask(False)

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Makes the same round trip as FnExecuteValues but goes through FnCallFrmUIEvent, which also
    ''' receives the name of the control and of the event. It returns entry 0 of the reply as a
    ''' String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)


            Dim strOutArr() As String

            strOutArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOutArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = strOutArr(0)

            FnExecuteTask(False)

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Unlike the other round trips, it does not call FnAssignToDataset first. FnInitPage therefore
    ''' receives dsFlds as it stands, for example the DBNull rows FnInitDataset leaves, plus the new
    ''' evDateTime.
    ''' </summary>
    Public Function FnPageInitFuncs() As String

        Try

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)


            Dim strOutArr() As String

            strOutArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOutArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = strOutArr(0)

            FnExecuteTask(False)

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Splits Value on "|". When FnName is not empty, it builds one client script call per token;
    ''' otherwise it runs each token through FnExeCuteServerTasks and returns Nothing. For example,
    ''' Value "A|B" with FnName "Show" returns "Show('A');Show('B');". An empty Value still yields
    ''' one token, the empty string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String

        Try

            Dim i As Integer
            Dim iMax As Integer
            Dim strToken() As String

            strToken = Split(Value, "|")
            iMax = strToken.Length - 1

            For i = 0 To iMax
                If FnName <> "" Then
                    ' The function's own name holds the result. It starts as Nothing, which &=
                    ' treats as an empty string, so the first token needs no special case.
                    FnSplitTaskGrp &= FnName & "('" & strToken(i) & "');"
                Else
                    FnExeCuteServerTasks(strToken(i))
                End If
            Next

        Catch

            Throw

        End Try

    End Function

End Class
