' The page toggles its asset-entry controls in groups and resets the shared dataset dsFlds to one
' blank row per table. It also round-trips dsFlds through objOMan for execute, print, UI-event and
' page-init actions. FnShowNonKeyFlds switches the page between two modes: key entry (branch,
' product, account) and detail entry, and focus moves to match. Each round trip stamps evDateTime,
' serializes dsFlds with objXmlMsg and sends it, then loads element 1 of the reply back into
' dsFlds and returns element 0. FnExecuteTask then reads evTaskName and turns its pipe-separated
' task list into client script calls and server task calls.
Imports WELNONOFRW.FRW
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTControl
Imports TTNet.Misc
Imports WELNONO.OM_CustInfo
Imports System.Data
Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    REM "self Generated Variable Declaration "

    REM "Dataset and XMLMessage Class Variable Declaration"

    ' fn which define the endable property to control 
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        ' Sets Enabled on the detail inputs in one pass. FnShowNonKeyFlds passes its detail flag
        ' here and the opposite flag to FnEnableKeyCtls, so these are editable exactly when the
        ' key fields are locked.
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
            TXTPriceForQty.Enabled = Enabled
            TXTTotalPrice.Enabled = Enabled
            TXTServiceProvider.Enabled = Enabled
            TXTGuranteePeriod.Enabled = Enabled
            TTDGuranteeExpDate.Enabled = Enabled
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
            ' A bare Throw rethrows the original exception with its stack trace intact, so callers
            ' see the failure where it occurred; the same pattern ends every method here.
            Throw
        End Try
    End Function
    ' fn which define the endable property to header controls 
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        ' Receives the flag but sets no control with it, so calling it leaves the page as it was.
        Try
        Catch
            Throw
        End Try
    End Function
    ' fn which define the endable property to Button Controls
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ' fn which define the endable property to Key controls 
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ' fn which define the endable property to Key controls 
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        ' Key fields identify the record: branch, transfer branch, product, account and new
        ' account IDs. FnShowNonKeyFlds passes Not ShwNonKeyflds, so these are locked while the
        ' details are open.
        Try
            TXTBrID.Enabled = Enabled
            TXTTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAccountID.Enabled = Enabled
            TXTNewAccountID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        ' Called from FnShowNonKeyFlds with the same flag as FnEnableParentFrmKeyCtls; its body
        ' sets no control.
        Try
        Catch
            Throw
        End Try
    End Function
    ' fn which define the endable property to SubKey controls 
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        ' The TTF lookup buttons are HTML controls that expose Disabled rather than Enabled, so
        ' the flag is inverted: Enabled True gives Disabled False.
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAccountID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            ' Clears the class left by the previous call, so each button ends with exactly one of
            ' the two styles set below.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAccountID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            ' "find" or "finddisabled" is chosen from the same flag as Disabled, so the styling
            ' always matches the button's state.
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
    ' fn which define the endable property to Sub controls 
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        ' Called from FnShowNonKeyFlds with the detail flag; its body sets no control.
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Applies the same pattern as FnEnableSubKeyCtls to the seller code and service provider
    ''' lookups. These follow the detail flag, not the inverted key flag, so they open together with
    ''' the detail inputs.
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
    ''' Acts only when SetXml is True, copying column CtlName of row 0 of TableName into the hidden
    ''' field Hdnxml; with False it does nothing. The table must hold at least one row, otherwise
    ''' Rows(0) throws and the error is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearDataset()
        Try


            ' Guarantees a row 0, because the With block below writes to Rows(0) and would throw
            ' on an empty table. When rows already exist, only the first is reset.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim Drow As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(Drow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)

                ' Every column, including each D-prefixed companion, is set to an empty string
                ' rather than left null, so later reads of these columns see "".
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("TransferBrID") = ""
                .Item("OprBrId") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAccountID") = ""
                .Item("AccountID") = ""
                .Item("DNewAccountID") = ""
                .Item("NewAccountID") = ""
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
                .Item("ProvForDepre") = ""
                .Item("ClosureMode") = ""
                .Item("ClosureDate") = ""
                .Item("DOldAcctLink") = ""
                .Item("OldAcctLink") = ""
                .Item("SplRmk1") = ""
                .Item("SplRmk2") = ""

            End With

            ' Applies the same guard as TBLCONTROL so the four definition columns below always
            ' have a row 0 to clear.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim DRowDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRowDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With

            ' Only a row is ensured here; clearing this table's columns is left to
            ' ProcClearOMTaskDS, which receives the whole dataset and therefore needs that row to
            ' exist first.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim DRowOM As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DRowOM)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' ShwNonKeyflds True opens the detail controls and locks the key controls; False does the
    ''' reverse. Example on a non-child page with True: parent detail and sub toggles get True,
    ''' parent key and sub-key toggles get False, and the local groups follow the same split.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame toggle gets False whatever the mode, so only this
            ' page's own controls change state.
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
            ' IsSetFocus defaults to True. Detail mode sends focus to FnFocusToFirstCtl and key
            ' mode to FnFocusToFirstKCtl, so the cursor lands in the group just enabled.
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

    Public Function FnFocusToFirstKCtl()
        Try
            ' Both branches do the same thing: focus goes to TXTBrID only when it is enabled.
            ' Otherwise no focus is requested.
            If IsChildPage Then
                If TXTBrID.Enabled Then
                    Me.SetFocus("TXTBrID")
                End If
            Else
                If TXTBrID.Enabled Then
                    Me.SetFocus("TXTBrID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns element 0 of the FnSetToDB reply. FnAssignToDataset runs first, then evDateTime is
    ''' stamped, so the XML that is sent carries both the current entries and the request time.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim SplitValue() As String
            ' FnSetToDB must return at least two elements. Element 0 is the result and element 1
            ' is reply XML, and indexing either on a shorter array throws.
            SplitValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML is parsed back into dsFlds using StrDetXmlSchema. Because
            ' FnExecuteTask runs after this, the task list it reads comes from the data as it
            ' stands after the reply.
            objXmlMsg.FuncGetXMLString(SplitValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = SplitValue(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the same steps and the same FnSetToDB call as FnExecuteValues, including the reply
    ''' reload and the FnExecuteTask call that follows.
    ''' </summary>
    Public Function FnPrintValues()
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SplitValue() As String
            SplitValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SplitValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = SplitValue(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Differs from FnExecuteValues only in calling FnCallFrmUIEvent, which also receives the
    ''' control and event names, so the same reply handling applies to control events.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim SplitValue() As String
            SplitValue = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SplitValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = SplitValue(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset. The request therefore
    ''' carries whatever dsFlds already holds, plus the new timestamp.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim SplitValue() As String
            SplitValue = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SplitValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = SplitValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has two modes. With a FnName it builds script text: Value "A|B" and FnName "FnExecuteTasks"
    ''' give "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName "" it passes each item to
    ''' FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim EachStr() As String
            Dim TaskInd As Int32
            EachStr = Split(Value, "|")

            Dim Cnt As Integer = EachStr.Length - 1
            For TaskInd = 0 To Cnt
                If FnName <> "" Then
                    ' Appends to the function's own return value, which starts as Nothing; VB
                    ' concatenates Nothing as an empty string, so the first call adds no leading
                    ' text.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & EachStr(TaskInd) & "');"
                Else
                    FnExeCuteServerTasks(EachStr(TaskInd))
                End If
            Next
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads evTaskName and keeps it in ViewState under ScrTaskName. A nonempty list is registered
    ''' as a startup script, sent through the server task path, and then AsgnEntColintoStorage is
    ''' called. When the list is empty, none of this happens.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim ScrTaskName As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' In VB a Nothing value equals "" in this comparison, so a missing task name and an
            ' empty one both skip the whole block.
            If ViewState("ScrTaskName") <> "" Then
                ScrTaskName = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' IsFromPB chooses the script key. Registration happens once per key, so an
                ' "ExecuteTask" block and a "DefaultExecuteTask" block can both appear on one
                ' page.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrTaskName)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrTaskName)
                End If
                ' The same pipe-separated list is walked a second time in server mode, after the
                ' client script has been registered.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try

    End Function
   
    Public Function FnXMLforCaption() As String
        Try

            ' A fixed XML list in which each Table pairs a control name with its display caption.
            ' Many captions simply repeat the name, and the PGCaption entry maps to "Acct
            ' Transfer".
            Return ("<DETAIL>" & _
                  "  <Table>" & _
                  "    <PageCtlName>AccountID</PageCtlName>" & _
                  "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                  "  </Table>" & _
                  "   <Table>" & _
                  "    <PageCtlName>NewAccountID</PageCtlName>" & _
                  "    <PageCtlCaption>NewAccountID</PageCtlCaption>" & _
                  "  </Table>" & _
                 "<Table>" & _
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
                    "    <PageCtlName>AssetSubCategory</PageCtlName>" & _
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
                      "  </Table> " & _
                    "<Table>" & _
                    "    <PageCtlName>OldAcctLink</PageCtlName>" & _
                    "    <PageCtlCaption>OldAcctLink</PageCtlCaption>" & _
                    "  </Table> " & _
                    "  <Table>" & _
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
                   "    <PageCtlCaption>Acct Transfer</PageCtlCaption>" & _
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
                    "  <Table>" & _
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
                                    "</DETAIL>")
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Receives each task name from FnSplitTaskGrp's server mode; its body is empty, so each call
    ''' returns without acting.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

End Class
