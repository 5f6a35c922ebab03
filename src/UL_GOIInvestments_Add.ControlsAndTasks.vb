' The page moves its field values between the form controls and the shared dataset dsFlds, then
' sends that dataset to objOMan and reads the reply back. Row 0 of TBLCONTROL holds the visible
' fields, row 0 of TBLCONTROLDEF holds the hidden passback fields, and TBLOMTASK holds task data.
' The Execute, Print, UI-event and page-init methods follow the same path: copy controls into the
' dataset, stamp evDateTime, serialize with objXmlMsg, call objOMan, and load the reply back into
' dsFlds. After the reply is loaded, the tasks named in evTaskName run as client script and on the
' server. The enable, clear and focus helpers switch the form between editing the key field
' (AcctID) and editing the other fields.
Imports TTConnManagerWeb
Imports TTConnManager
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports TTControls
Imports TTDateWeb
Imports TTDropDownListWeb
Imports System.Web.UI.HtmlControls

Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW
Imports WELNONOFRW.TT

Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo

Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies the page into the dataset. Each text box and date control goes into the same-named
    ''' column of TBLCONTROL row 0 as raw text, with no parsing, so a FaceValue typed as "1,000" is
    ''' stored as "1,000". The hidden fields go into TBLCONTROLDEF row 0, and then the task table is
    ''' handed to ProcClearOMTaskDS.
    ''' </summary>
    Function FnAssignToDataset() As Object
        Try
            Dim drw As DataRow
            Dim drwDef As DataRow
            Dim drwTask As DataRow

            ' Everything below writes to Rows(0), so an empty table gets a blank row first;
            ' otherwise Rows(0) would throw on the first post.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drw = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drw)
            End If

            ' A column name missing from TBLCONTROL makes Item throw, and the Catch rethrows it to
            ' the caller unchanged.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                'Retrieve values entered in Text Fields
                .Item("AcctID") = CType(TXTAcctID, TextBox).Text.ToString
                .Item("NameSecurity") = CType(TXTNameSecurity, TextBox).Text.ToString
                .Item("DateIssue") = TTDDateIssue.Text.ToString
                .Item("DatePurchase") = TTDDatePurchase.Text.ToString
                .Item("DateMaturity") = TTDDateMaturity.Text.ToString
                .Item("NoUnits") = CType(TXTNoUnits, TextBox).Text.ToString
                .Item("FaceValue") = CType(TXTFaceValue, TextBox).Text.ToString
                .Item("CostPrice") = CType(TXTCostPrice, TextBox).Text.ToString
                .Item("PurchasePrice") = CType(TXTPurchasePrice, TextBox).Text.ToString
                .Item("AmountInvestment") = CType(TXTAmountInvestment, TextBox).Text.ToString
                .Item("Investcat") = CType(TXTInvestcat, TextBox).Text.ToString
                .Item("PremiumAMT") = CType(TXTPremiumAMT, TextBox).Text.ToString
                .Item("BookValue") = CType(TXTBookValue, TextBox).Text.ToString
                .Item("AccruedINT") = CType(TXTAccruedINT, TextBox).Text.ToString
                .Item("CredAMT") = CType(TXTCredAMT, TextBox).Text.ToString
                .Item("AcctIntbal") = CType(TXTAcctIntbal, TextBox).Text.ToString
                .Item("Journalvoc") = CType(TXTJournalvoc, TextBox).Text.ToString
                .Item("Interestmod") = CType(TXTInterestmod, TextBox).Text.ToString

            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drwDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drwDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Retrieve Values of the Hidden Passback Fields to the DS
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString

            End With

            ' TBLOMTASK is given a row in the same way as the other two tables before it is passed
            ' to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drwTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drwTask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse of FnAssignToDataset. It first fills the four status labels from the ev
    ''' columns through FnRtnColValue, then fills the controls from row 0 of each table, then passes
    ''' the dataset to FnGetOMTaskGroup.
    ''' </summary>
    Function FnRetriveFromDs() As Object
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim drw As DataRow
            Dim drwDef As DataRow
            Dim drwTask As DataRow

            ' A row added here has no stored values, which is one reason every column read below
            ' goes through FnChkDBNull with "String" before it reaches a control.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drw = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drw)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Retrieve Values from the DB to the Design Controls
                CType(TXTAcctID, TextBox).Text = FnChkDBNull(.Item("AcctID"), "String")
                CType(TXTNameSecurity, TextBox).Text = FnChkDBNull(.Item("NameSecurity"), "String")
                TTDDateIssue.Text = FnChkDBNull(.Item("DateIssue"), "String")
                TTDDatePurchase.Text = FnChkDBNull(.Item("DatePurchase"), "String")
                TTDDateMaturity.Text = FnChkDBNull(.Item("DateMaturity"), "String")
                CType(TXTNoUnits, TextBox).Text = FnChkDBNull(.Item("NoUnits"), "String")
                CType(TXTFaceValue, TextBox).Text = FnChkDBNull(.Item("FaceValue"), "String")
                CType(TXTCostPrice, TextBox).Text = FnChkDBNull(.Item("CostPrice"), "String")
                CType(TXTPurchasePrice, TextBox).Text = FnChkDBNull(.Item("PurchasePrice"), "String")
                CType(TXTAmountInvestment, TextBox).Text = FnChkDBNull(.Item("AmountInvestment"), "String")
                CType(TXTInvestcat, TextBox).Text = FnChkDBNull(.Item("Investcat"), "String")
                CType(TXTPremiumAMT, TextBox).Text = FnChkDBNull(.Item("PremiumAMT"), "String")
                CType(TXTBookValue, TextBox).Text = FnChkDBNull(.Item("BookValue"), "String")
                CType(TXTAccruedINT, TextBox).Text = FnChkDBNull(.Item("AccruedINT"), "String")
                CType(TXTCredAMT, TextBox).Text = FnChkDBNull(.Item("CredAMT"), "String")
                CType(TXTAcctIntbal, TextBox).Text = FnChkDBNull(.Item("AcctIntbal"), "String")
                CType(TXTJournalvoc, TextBox).Text = FnChkDBNull(.Item("Journalvoc"), "String")
                CType(TXTInterestmod, TextBox).Text = FnChkDBNull(.Item("Interestmod"), "String")

            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drwDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drwDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Retrive Values of the PassBack Fields to the Hidden Fields from the Dataset
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            ' TBLOMTASK is also given a row before FnGetOMTaskGroup reads the dataset, so all
            ' three tables reach it non-empty.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drwTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drwTask)
            End If

            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls() As Object
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the non-key fields and the four hidden passback fields. TXTAcctID is left unchanged,
    ''' so the key can survive a clear; FnClearKeyCtls is the method that blanks it.
    ''' </summary>
    Function FnClearCtls() As Object

        Try
            ' Clear every Design Time Control
            CType(TXTNameSecurity, TextBox).Text = ""
            TTDDateIssue.Text = ""
            TTDDatePurchase.Text = ""
            TTDDateMaturity.Text = ""
            CType(TXTNoUnits, TextBox).Text = ""
            CType(TXTFaceValue, TextBox).Text = ""
            CType(TXTCostPrice, TextBox).Text = ""
            CType(TXTAmountInvestment, TextBox).Text = ""
            CType(TXTPremiumAMT, TextBox).Text = ""
            CType(TXTBookValue, TextBox).Text = ""
            CType(TXTAccruedINT, TextBox).Text = ""
            CType(TXTCredAMT, TextBox).Text = ""
            CType(TXTAcctIntbal, TextBox).Text = ""
            CType(TXTJournalvoc, TextBox).Text = ""
            CType(TXTInterestmod, TextBox).Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls() As Object
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the key field; the non-key fields are handled by FnClearCtls.
    ''' </summary>
    Function FnClearKeyCtls() As Object
        Try
            ' Clear every Design Time Key Control
            CType(TXTAcctID, TextBox).Text = ""

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches move focus to TXTNameSecurity, and only while that box is enabled, so the call
    ''' does nothing after FnEnableCtls(False).
    ''' </summary>
    Function FnFocusToFirstCtl() As Object
        Try
            If IsChildPage Then
                If CType(TXTNameSecurity, TextBox).Enabled Then
                    SetFocus("TXTNameSecurity")
                End If
            Else
                If CType(TXTNameSecurity, TextBox).Enabled Then
                    SetFocus("TXTNameSecurity")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets Enabled on each listed non-key control to the argument. FnShowNonKeyFlds calls it with
    ''' ShwNonKeyflds, so these controls are enabled exactly when the key controls are not.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean) As Object
        Try
            CType(TXTNameSecurity, TextBox).Enabled = Enabled
            TTDDateIssue.Enabled = Enabled
            TTDDatePurchase.Enabled = Enabled
            TTDDateMaturity.Enabled = Enabled
            CType(TXTNoUnits, TextBox).Enabled = Enabled
            CType(TXTFaceValue, TextBox).Enabled = Enabled
            CType(TXTCostPrice, TextBox).Enabled = Enabled
            CType(TXTAmountInvestment, TextBox).Enabled = Enabled
            CType(TXTPremiumAMT, TextBox).Enabled = Enabled
            CType(TXTBookValue, TextBox).Enabled = Enabled
            CType(TXTAccruedINT, TextBox).Enabled = Enabled
            CType(TXTCredAMT, TextBox).Enabled = Enabled
            CType(TXTAcctIntbal, TextBox).Enabled = Enabled
            CType(TXTJournalvoc, TextBox).Enabled = Enabled
            CType(TXTInterestmod, TextBox).Enabled = Enabled

            ' Enable or Disable every Design Time Control based on Input

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function


    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles only TXTAcctID; its lookup control is handled separately by FnEnableSubKeyCtls.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            CType(TXTAcctID, TextBox).Enabled = Enabled
            ' Enable or Disable every Design Time Key Control
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' TTFTXTAcctID is an HTML control, so it is switched off through Disabled rather than Enabled.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            TTFTXTAcctID.Disabled = Not Enabled
            ' Class is removed and then added again so the lookup's style matches its state:
            ' "find" when enabled, "finddisabled" when disabled.
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean) As Object
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When SetXml is True, copies the value of column CtlName in row 0 of table TableName into
    ''' Hdnxml. When SetXml is False, nothing is changed. Row 0 must exist and the value must
    ''' convert to String, or the assignment throws.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean) As Object
        Try
            ' The following Section stores the dataset value to a Html Control
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks every column of TBLCONTROL and TBLCONTROLDEF to "" rather than DBNull, including
    ''' AcctID, and creates any missing first rows, as FnAssignToDataset does. It then clears the
    ''' task table through ProcClearOMTaskDS.
    ''' </summary>
    Function FnClearDataset() As Object
        Try
            Dim drw As DataRow
            Dim drwDef As DataRow
            Dim drwTask As DataRow

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drw = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drw)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                'Clear the values of the Text Fields in the DS
                .Item("AcctID") = ""
                .Item("NameSecurity") = ""
                .Item("DateIssue") = ""
                .Item("DatePurchase") = ""
                .Item("DateMaturity") = ""
                .Item("NoUnits") = ""
                .Item("FaceValue") = ""
                .Item("CostPrice") = ""
                .Item("PurchasePrice") = ""
                .Item("AmountInvestment") = ""
                .Item("Investcat") = ""
                .Item("PremiumAMT") = ""
                .Item("BookValue") = ""
                .Item("AccruedINT") = ""
                .Item("CredAMT") = ""
                .Item("AcctIntbal") = ""
                .Item("Journalvoc") = ""
                .Item("Interestmod") = ""

            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drwDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drwDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Clear Values of the Hidden Passback Fields in the DS
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drwTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drwTask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the form between key entry and detail entry. Example: with ShwNonKeyflds True on a
    ''' non-child page, the parent's non-key and sub controls are enabled, its key controls are
    ''' disabled, this page's fields are enabled, TXTAcctID and its lookup are disabled, and focus
    ''' goes to TXTNameSecurity. With False, each of these is reversed and focus goes to TXTAcctID.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' Enable the NonKey Fields in the Page
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Passing IsSetFocus False changes the enabled states without moving the cursor.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If

            End If


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends focus to TXTAcctID only when it is enabled; the child and non-child branches behave
    ''' the same.
    ''' </summary>
    Function FnFocusToFirstKCtl() As Object
        Try

            If IsChildPage Then
                If CType(TXTAcctID, TextBox).Enabled Then
                    SetFocus("TXTAcctID")
                End If
            Else
                If CType(TXTAcctID, TextBox).Enabled Then
                    SetFocus("TXTAcctID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    ' Following Portion of the code are used for OM Operations

    ' This function is called during Execute Event
    Function FnExecuteValues()
        ' The order matters. Controls are copied in first so the request carries the current
        ' input, and evDateTime is stamped before serialization. The array returned by FnSetToDB
        ' must hold at least two entries: entry 1 is reply XML parsed back into dsFlds, and entry
        ' 0 is the result. FnExecuteTask runs last so it reads the evTaskName that came back in
        ' the reply.
        Try
            Dim strRetValue() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strRetValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ' This function is called during Print Event
    Function FnPrintValues()
        ' Follows the same steps as FnExecuteValues, including the same FnSetToDB call; it differs
        ' only in which event triggers it.
        Try
            Dim strRetValue() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strRetValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ' This function is used to call the UI Event from the ClientSide
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        ' Forwards CtlName and EventName to FnCallFrmUIEvent so the handler knows which control
        ' raised which event. The reply is cast to a String array and then handled like the
        ' FnSetToDB reply.
        Try
            Dim strRetValue() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetValue = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride), String())
            objXmlMsg.FuncGetXMLString(strRetValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strRetValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ' This function is called during Initial Page Load Event
    Function FnPageInitFuncs() As String
        ' Unlike the other three callers, this does not call FnAssignToDataset, so the request
        ' carries whatever dsFlds already holds rather than the current control text.
        Try
            Dim strRetValue() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRetValue = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strRetValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a "|"-separated task list. With a function name, it builds one client call per item:
    ''' "T1|T2" with "FnExecuteTasks" gives "FnExecuteTasks('T1');FnExecuteTasks('T2');". With an
    ''' empty name, it runs FnExeCuteServerTasks for each item instead and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim ArrVal() As String
            Dim i As Integer
            ArrVal = Split(Value, "|")

            For i = 0 To ArrVal.Length - 1
                If FnName <> "" Then
                    ' The return variable starts as Nothing, which VB concatenates as an empty
                    ' string, so the first pass just starts the script text.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & ArrVal(i) & "');"
                Else
                    FnExeCuteServerTasks(ArrVal(i))
                End If
            Next

        Catch
            Throw
        End Try
    End Function

    'This function needs to be added to the Clientscripts section in the aspx.vb page
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        ' Reads evTaskName from the reply and keeps it in ViewState so it survives the postback.
        ' The same task list is then used twice, once as a client startup script and once on the
        ' server, and after that AsgnEntColintoStorage runs.
        Try
            Dim StrScript As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task name skips both the script and the server tasks, so a reply without
            ' tasks leaves the page unchanged.
            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two different script keys are used so that a run from a postback and a normal
                ' run can each register their own startup script on the same request; a second
                ' registration under the same key would be ignored.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                'Server side OM Task calling
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

End Class
