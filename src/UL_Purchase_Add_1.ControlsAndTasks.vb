' Runs the controls and server round trips of an ASP.NET purchase entry page that keeps all its
' field values in the shared dataset dsFlds. The FnEnable* functions flip the page between
' key-entry mode and detail-entry mode, and FnShowNonKeyFlds is the one place that calls them
' together. FnClearDataset gives each control table a blank first row. Each server round trip
' follows the same order: stamp evDateTime, serialize dsFlds to XML through objXmlMsg, call
' objOMan, and parse the reply back into dsFlds. FnExecuteTask then reads evTaskName from the
' refreshed dataset and turns each listed task into a client-side FnExecuteTasks call.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Math
Imports TTUIFoundation.UIslaf
Imports TTUIFoundation.CommonControl
Imports TTUIFoundation.CommonFunct.ID

Partial Public Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page

#Region "Global Declarations"

#End Region

#Region "Controls"
#End Region

#Region "User Methods"

    ''' <summary>
    ''' Sets Enabled to the same value on every detail (non-key) input. The key inputs are left to
    ''' FnEnableKeyCtls and the find buttons to FnEnableSubCtls. An input added to the page must be
    ''' listed here, or it keeps its markup state when the mode changes. The function declares no
    ''' return type and never assigns a result, so it returns Nothing.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTAssetDesc.Enabled = Enabled
            TXTAssetSubCategory.Enabled = Enabled
            TXTHardDiskCapacity.Enabled = Enabled
            TXTRamCapacity.Enabled = Enabled
            TXTSpeed.Enabled = Enabled
            TXTSellerCode.Enabled = Enabled
            CBOAssetType.Enabled = Enabled
            TXTInvoiceNo.Enabled = Enabled
            TTDInvoiceDate.Enabled = Enabled
            TTDDateOfPurchase.Enabled = Enabled
            TTDDateOfInstall.Enabled = Enabled
            TXTQty.Enabled = Enabled
            TXTPriceForQty.Enabled = Enabled
            TXTTotalPrice.Enabled = Enabled
            TXTServiceProvider.Enabled = Enabled
            TXTGuranteePeriod.Enabled = Enabled
            TTDGuranteeExpDate.Enabled = Enabled
            TxtDepre.Enabled = Enabled
            TxtPolicyNo.Enabled = Enabled
            TTDDateOfInsurance.Enabled = Enabled
            TTDDateOfExpiry.Enabled = Enabled
            TxtInsuranceCompanyValue.Enabled = Enabled
            TxtInsuranceValue.Enabled = Enabled
            TxtPremiumPaid.Enabled = Enabled
            TXTProvForDepre.Enabled = Enabled
            TXTClosureMode.Enabled = Enabled
            TTDClosureDate.Enabled = Enabled
            TXTOldAcctLink.Enabled = Enabled
            MULSplRmk1.Enabled = Enabled
            MULSplRmk2.Enabled = Enabled

        Catch
            ' The bare Throw rethrows the same exception with its stack intact, so this Try block
            ' does not change what callers see; every function in this file uses the same pattern.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body is empty, so this call has no effect here. FnShowNonKeyFlds still calls it, so
    ''' child pages and standalone pages go through the same call sequence.
    ''' </summary>
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) 'Handled in the form
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean) 'Handled in the Form
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) 'Handled in the form
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the three key inputs (branch, product, account) that identify a record.
    ''' FnShowNonKeyFlds always passes the opposite of the value it gives FnEnableCtls, so key and
    ''' detail inputs are never editable together.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAccountID.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) 'Handled in the form
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The TTF* find buttons are HTML controls with a Disabled property rather than Enabled, so the
    ''' flag is inverted before it is assigned. Enabled = True gives Disabled = False and the "find"
    ''' class.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAccountID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            ' Removing "Class" before adding it leaves exactly one class value on each button,
            ' either "find" or "finddisabled", whichever direction the call went last.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAccountID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAccountID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAccountID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) 'Handled in the form
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Does the same as FnEnableSubKeyCtls for the find buttons beside the seller code and service
    ''' provider detail fields. It runs in step with FnEnableCtls, so these lookups are usable only
    ''' while the details are editable.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTSellerCode.Disabled = Not Enabled
            TTFTXTServiceProvider.Disabled = Not Enabled
            TTFTXTSellerCode.Attributes.Remove("Class")
            TTFTXTServiceProvider.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTSellerCode.Attributes.Add("Class", "find")
                TTFTXTServiceProvider.Attributes.Add("Class", "find")
            Else
                TTFTXTSellerCode.Attributes.Add("Class", "finddisabled")
                TTFTXTServiceProvider.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the set direction does anything. With SetXml True, the value in column CtlName of the
    ''' first row of table TableName is copied into the hidden field Hdnxml. With SetXml False,
    ''' nothing happens. No result is ever assigned, so it returns Nothing either way.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean) As Object

        Try


            If SetXml Then
                ' Rows(0) throws IndexOutOfRangeException if the table has no rows, which
                ' FnClearDataset prevents for its tables. CStr throws InvalidCastException on a
                ' DBNull value.
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Makes sure TBLCONTROL, TBLCONTROLDEF and TBLOMTASK each have a row 0, then blanks that row,
    ''' so the next server call starts from empty values. Only row 0 is cleared; any further rows
    ''' stay as they are. Every column named here must exist in the table schema, or the assignment
    ''' throws.
    ''' </summary>
    Public Function FnClearDataset() 'Clear DS for next DB calling
        Try
            Dim Rw As DataRow
            Dim rowc As DataRow
            Dim rowOMtask As DataRow

            ' A row is added only when the table is empty. Without it, the Rows(0) access in the
            ' With block below would throw IndexOutOfRangeException.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(Rw)
            End If
            ' D-prefixed columns such as DBrID sit beside their plain counterparts such as BrID,
            ' and both are reset, so neither value carries over into the next record.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("OprBrId") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAccountID") = ""
                .Item("AccountID") = ""
                .Item("AssetDesc") = ""
                .Item("DAssetSubCategory") = ""
                .Item("AssetSubCategory") = ""
                .Item("HardDiskCapacity") = ""
                .Item("RamCapacity") = ""
                .Item("Speed") = ""
                .Item("DSellerCode") = ""
                .Item("SellerCode") = ""
                .Item("AssetType") = ""
                .Item("InvoiceNo") = ""
                .Item("InvoiceDate") = ""
                .Item("DateOfPurchase") = ""
                .Item("DateOfInstall") = ""
                .Item("Qty") = ""
                .Item("PriceForQty") = ""
                .Item("TotalPrice") = ""
                .Item("DServiceProvider") = ""
                .Item("ServiceProvider") = ""
                .Item("GuranteePeriod") = ""
                .Item("GuranteeExpDate") = ""
                .Item("PolicyNo") = ""
                .Item("DateOfInsurance") = ""
                .Item("DateOfExpiry") = ""
                .Item("InsuranceCompanyValue") = ""
                .Item("InsuranceValue") = ""
                .Item("PremiumPaid") = ""
                .Item("DEPRE") = ""
                .Item("ProvForDepre") = ""
                .Item("ClosureMode") = ""
                .Item("ClosureDate") = ""
                .Item("DOldAcctLink") = ""
                .Item("OldAcctLink") = ""
                .Item("SplRmk1") = ""
                .Item("SplRmk2") = ""

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowc = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowc)
            End If
            ' This clears the page-definition row of TBLCONTROLDEF in the same way as the field
            ' values.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowOMtask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowOMtask)
            End If
            ' Unlike the other two tables, TBLOMTASK is not blanked column by column here. The
            ' whole dataset is handed to ProcClearOMTaskDS after the row is guaranteed to exist.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ShwNonKeyflds = True is detail mode: detail inputs and their find buttons are enabled, and
    ''' key inputs and key find buttons are disabled. False reverses this. For example, False gives
    ''' FnEnableCtls(False), FnEnableSubCtls(False), FnEnableKeyCtls(True),
    ''' FnEnableSubKeyCtls(True), and then focus goes to TXTBrID. On a child page, every
    ''' parent-frame group is disabled regardless of the mode.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage = True Then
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

            ' Focus is set only after the enabling calls above. That way, the Enabled check in
            ' FnFocusToFirstKCtl sees the new state.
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
    ''' Whether or not the page is a child, focus goes to TXTBrID only when it is enabled. If it is
    ''' disabled, no focus call is made.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            Else
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns strSerMsg(0) from the server reply. strSerMsg(1) is the reply XML, which is parsed
    ''' back into dsFlds, along with any error text in StrRtnErrMsg.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim StrErrMsg As String
        Dim strSerMsg(1) As String

        Try

            FnAssignToDataset()
            ' The timestamp is written after FnAssignToDataset and before serialization, so it is
            ' part of the XML sent below.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' blnAllowOverride is passed as text through CStr, for example "True" or "False". The
            ' local StrErrMsg receives any serialization error but is not examined afterward.
            strSerMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strSerMsg(0)
            ' FnExecuteTask runs last because it reads evTaskName from the dataset that was just
            ' refreshed from the reply.
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as FnExecuteValues, including the FnSetToDB call, and returns
    ''' strSerMsg(0) in the same way. In the shown code, only the name of the returned result
    ''' differs.
    ''' </summary>
    Public Function FnPrintValues()
        Dim StrErrMsg As String
        Dim strSerMsg(1) As String

        Try

            FnAssignToDataset()         'Assign Appl variable to Dataset
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strSerMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strSerMsg(0)
            FnExecuteTask()


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the dataset through FnCallFrmUIEvent, with the control name and event name of the
    ''' triggering UI event. blnAllowOverride is passed as a Boolean here rather than as text.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim strSerMsg() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' StrErrMsg is not declared in this function, so the name refers to the class-level
            ' variable. In FnExecuteValues and FnPrintValues, a local of the same name is used
            ' instead.
            strSerMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strSerMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset first. The dataset is
    ''' sent through FnInitPage with whatever values it already holds.
    ''' </summary>
    Public Function FnPageInitFuncs() As String 'Init calls of the page
        Dim strSerMsg(1) As String

        Try

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strSerMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strSerMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on "|" and handles each piece in one of two ways. With FnName set, it returns
    ''' one script call per piece: "T1|T2" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('T1');FnExecuteTasks('T2');". With FnName empty, it passes each piece to
    ''' FnExeCuteServerTasks and returns Nothing. An empty Value splits into one empty piece.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim Val() As String
            Dim NoOfElements As Integer
            Dim X As Integer
            Val = Split(Value, "|")
            NoOfElements = Val.Length - 1
            For X = 0 To NoOfElements
                If FnName <> "" Then
                    ' The function name serves as the accumulator. It starts as Nothing, which &
                    ' treats as an empty string, so the first piece needs no special case.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & Val(X) & "');"
                Else
                    FnExeCuteServerTasks(Val(X))
                End If
            Next

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Takes the task list from evTaskName and keeps it in ViewState so it survives the postback.
    ''' When the list is non-empty, it emits the client calls and then runs the server-side pass
    ''' over the same list. The declared String result is never assigned, so callers get Nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim StrScript As String
        Try

            'Check whether Execute task found in evtaskName & Call FnExecuteTasks function with unique Key identity

            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' The comparison is late-bound on the ViewState object. A task name that is Nothing
            ' compares equal to "", so it is treated as having no tasks.
            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    ' Separate script keys let a normal call and an IsFromPB call both register in
                    ' the same request. A second registration under the same key would be ignored.
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage runs only when at least one task was found.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns a fixed XML block. Each Table element pairs a PageCtlName, matching the dataset and
    ''' control names used above such as AccountID or ClosureMode, with the caption to display. The
    ''' entries are not in page order. The text is not escaped, so any caption added here must not
    ''' contain &lt; or &amp;.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" & _
                               "  <Table>" & _
                               "    <PageCtlName>AccountID</PageCtlName>" & _
                               "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>AssetDesc</PageCtlName>" & _
                               "    <PageCtlCaption>AssetDesc</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>AssetDetails</PageCtlName>" & _
                               "    <PageCtlCaption>AssetDetails</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>AssetType</PageCtlName>" & _
                               "    <PageCtlCaption>Asset Type</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>BrID</PageCtlName>" & _
                               "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>AssetSubcategory</PageCtlName>" & _
                               "    <PageCtlCaption>AssetSubCategory</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>HardDiskCapacity</PageCtlName>" & _
                               "    <PageCtlCaption>HardDiskCapacity</PageCtlCaption>" & _
                               "  </Table>" & _
                            " <Table>" & _
                               "    <PageCtlName>RamCapacity</PageCtlName>" & _
                               "    <PageCtlCaption>RamCapacity</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Speed</PageCtlName>" & _
                               "    <PageCtlCaption>Speed</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>InvoiceDate</PageCtlName>" & _
                               "    <PageCtlCaption>InvoiceDate</PageCtlCaption>" & _
                               "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>OldAcctLink</PageCtlName>" & _
                               "    <PageCtlCaption>OldAcctLink</PageCtlCaption>" & _
                               "  </Table>" & _
                               "   <Table>" & _
                               "    <PageCtlName>ClosureDate</PageCtlName>" & _
                               "    <PageCtlCaption>Closure Date</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>ClosureMode</PageCtlName>" & _
                               "    <PageCtlCaption>Closure Mode</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>DateOfInstall</PageCtlName>" & _
                               "    <PageCtlCaption>Date Of Install</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>DateOfPurchase</PageCtlName>" & _
                               "    <PageCtlCaption>Date Of Purchase/Transfer</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>GuranteeDetails</PageCtlName>" & _
                               "    <PageCtlCaption>GuranteeDetails</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>PolicyNo</PageCtlName>" & _
                               "    <PageCtlCaption>PolicyNo</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>DateOfInsurance</PageCtlName>" & _
                               "    <PageCtlCaption>DateOfInsurance</PageCtlCaption>" & _
                               "  </Table>" & _
                            " <Table>" & _
                               "    <PageCtlName>DateOfExpiry</PageCtlName>" & _
                               "    <PageCtlCaption>DateOfExpiry</PageCtlCaption>" & _
                               "  </Table>" & _
                            " <Table>" & _
                               "    <PageCtlName>InsuranceCompanyValue</PageCtlName>" & _
                               "    <PageCtlCaption>InsuranceCompanyValue</PageCtlCaption>" & _
                               "  </Table>" & _
                            " <Table>" & _
                               "    <PageCtlName>InsuranceValue</PageCtlName>" & _
                               "    <PageCtlCaption>InsuranceValue</PageCtlCaption>" & _
                               "  </Table>" & _
                            " <Table>" & _
                               "    <PageCtlName>PremiumPaid</PageCtlName>" & _
                               "    <PageCtlCaption>PremiumPaid</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>GuranteeExpDate</PageCtlName>" & _
                               "    <PageCtlCaption>Gurantee Expiry Date</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>GuranteePeriod</PageCtlName>" & _
                               "    <PageCtlCaption>Gurantee Period(Months)</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>InvoiceNo</PageCtlName>" & _
                               "    <PageCtlCaption>Invoice No/Transfer No</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>OprBrId</PageCtlName>" & _
                               "    <PageCtlCaption>OprBrId</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>PGCaption</PageCtlName>" & _
                               "    <PageCtlCaption>Purchase</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>PrdID</PageCtlName>" & _
                               "    <PageCtlCaption>PrdID</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>PriceForQty</PageCtlName>" & _
                               "    <PageCtlCaption>PriceForQty</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>ProvForDepre</PageCtlName>" & _
                               "    <PageCtlCaption>Provision For Depreciation</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>Qty</PageCtlName>" & _
                               "    <PageCtlCaption>Qty</PageCtlCaption>" & _
                               "  </Table>" & _
 " <Table>" & _
                               "    <PageCtlName>TotalPrice</PageCtlName>" & _
                               "    <PageCtlCaption>TotalPrice</PageCtlCaption>" & _
                               "  </Table>" & _
                               "   <Table>" & _
                               "    <PageCtlName>SellerCode</PageCtlName>" & _
                               "    <PageCtlCaption>Seller Code</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>ServiceProvider</PageCtlName>" & _
                               "    <PageCtlCaption>Service Provider</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>SplRmk1</PageCtlName>" & _
                               "    <PageCtlCaption>Special Remarks1</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>SplRmk2</PageCtlName>" & _
                               "    <PageCtlCaption>Special Remarks2</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>TotalPrice</PageCtlName>" & _
                               "    <PageCtlCaption>TotalPrice</PageCtlCaption>" & _
                               "  </Table>" & _
                            " <Table>" & _
                              "    <PageCtlName>TotalPrice</PageCtlName>" & _
                              "    </Table>" & _
                               "</DETAIL>"
        Catch
            ' Building the string cannot fail at run time, so this rethrow is there only to keep
            ' the file's common pattern.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The body is empty, so the server-side pass that FnSplitTaskGrp makes for each task in
    ''' FnExecuteTask has no effect.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

#End Region

   
End Class
