' Code-behind helpers for the purchase entry page that move the form between a key-entry mode and
' a detail-entry mode, clear its controls and the backing dataset dsFlds, and exchange that
' dataset with the server through objOMan. FnShowNonKeyFlds is the mode switch: it calls the
' enable helpers with opposite flags for key and non-key controls, then places focus. Each server
' round trip stamps evDateTime, serializes dsFlds with ColnEntVar, sends it to objOMan, and loads
' the reply back into dsFlds. Each round trip then calls FnExecuteTask, which reads evTaskName
' from that data and runs the named tasks both as browser script and on the server.
Imports System.Web.UI

Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page
#Region "Variables"
#End Region
#Region "Controls"
#End Region
#Region "User Defined Functions"
#Region "Clear Controls"
    ''' <summary>
    ''' Blanks every detail-entry control and the hidden fields that carry OprBrId, HDU_PK_ID, URL,
    ''' DynTlBrChange and DisableAll, which mirror the TBLCONTROL and TBLCONTROLDEF columns that
    ''' FnClearDataset blanks. The branch, product and account key boxes are left alone;
    ''' FnClearKeyCtls handles those.
    ''' </summary>
    Function FnClearCtls()
        Try
            HDNOprBrId.Value = ""
            TXTAssetDesc.Text = ""
            DTXTAssetSubCategory.Text = ""
            TXTAssetSubCategory.Text = ""
            TXTHardDiskCapacity.Text = ""
            TXTRamCapacity.Text = ""
            TXTSpeed.Text = ""
            DTXTSellerCode.Text = ""
            TXTSellerCode.Text = ""
            CBOAssetType.ClearSelection()
            cboCategory.ClearSelection()
            TXTInvoiceNo.Text = ""
            TTDInvoiceDate.Text = ""
            TTDDateOfPurchase.Text = ""
            TTDDateOfInstall.Text = ""
            TXTQty.Text = ""
            TXTPriceForQty.Text = ""
            TXTTotalPrice.Text = ""
            TXTBasePrice.Text = ""
            TXTCGST.Text = ""
            TXTCGSTPer.Text = ""
            TXTSGST.Text = ""
            TXTSGSTPer.Text = ""
            TXTUTGST.Text = ""
            TXTUTGSTPer.Text = ""
            TXTIGST.Text = ""
            TXTIGSTPer.Text = ""
            TXTTDS.Text = ""
            TXTTDSTPer.Text = ""
            TXTNumber.Text = ""
            DTXTServiceProvider.Text = ""
            TXTServiceProvider.Text = ""
            TXTGuranteePeriod.Text = ""
            TTDGuranteeExpDate.Text = ""
            TxtPolicyNo.Text = ""
            TTDDateOfInsurance.Text = ""
            TTDDateOfExpiry.Text = ""
            TxtInsuranceCompanyValue.Text = ""
            TxtInsuranceValue.Text = ""
            TxtPremiumPaid.Text = ""
            TXTProvForDepre.Text = ""
            TXTClosureMode.Text = ""
            TTDClosureDate.Text = ""
            DTXTOldAcctLink.Text = ""
            TXTOldAcctLink.Text = ""
            ' The two remark boxes are filled through objEncoder.Decode instead of a literal
            ' assignment like the other boxes.
            MULSplRmk1.Text = objEncoder.Decode("")
            MULSplRmk2.Text = objEncoder.Decode("")
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            ' A bare Throw rethrows the original exception with its stack intact, so the Try
            ' blocks in this file add no handling and errors reach the caller unchanged.
            Throw
        End Try
    End Function
#End Region

#Region "Clearing Parent Form Key Controls"
    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Clear Key Controls"


    ''' <summary>
    ''' Clears the product and account key boxes and their D-prefixed companions; TXTBrID is not
    ''' cleared here, although FnEnableKeyCtls toggles it.
    ''' </summary>
    Function FnClearKeyCtls()
        Try

            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAccountID.Text = ""
            TXTAccountID.Text = ""
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Set Focus to First Control"
    ''' <summary>
    ''' Moves focus to the sub-category box, the first detail field, only when it is enabled. Both
    ''' branches run the same test, so IsChildPage does not change the result.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try

            If IsChildPage Then
                If TXTAssetSubCategory.Enabled Then
                    SetFocus("TXTAssetSubCategory")
                End If
            Else
                If TXTAssetSubCategory.Enabled Then
                    SetFocus("TXTAssetSubCategory")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling Parent Form Controls"
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling Non Key Controls"
    ''' <summary>
    ''' Toggles every detail-entry input that FnClearCtls blanks, except the D-prefixed boxes and
    ''' hidden fields, which keep their state. FnShowNonKeyFlds always passes the opposite flag to
    ''' FnEnableKeyCtls, so detail and key inputs are never editable together.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)

        Try
            TXTAssetDesc.Enabled = Enabled
            TXTAssetSubCategory.Enabled = Enabled
            TXTHardDiskCapacity.Enabled = Enabled
            TXTRamCapacity.Enabled = Enabled
            TXTSpeed.Enabled = Enabled
            TXTSellerCode.Enabled = Enabled
            CBOAssetType.Enabled = Enabled
            cboCategory.Enabled = Enabled
            TXTInvoiceNo.Enabled = Enabled
            TTDInvoiceDate.Enabled = Enabled
            TTDDateOfPurchase.Enabled = Enabled
            TTDDateOfInstall.Enabled = Enabled
            TXTQty.Enabled = Enabled
            TXTPriceForQty.Enabled = Enabled
            TXTTotalPrice.Enabled = Enabled
            TXTBasePrice.Enabled = Enabled
            TXTCGST.Enabled = Enabled
            TXTCGSTPer.Enabled = Enabled
            TXTSGST.Enabled = Enabled
            TXTSGSTPer.Enabled = Enabled
            TXTUTGST.Enabled = Enabled
            TXTUTGSTPer.Enabled = Enabled
            TXTIGST.Enabled = Enabled
            TXTIGSTPer.Enabled = Enabled
            TXTTDS.Enabled = Enabled
            TXTTDSTPer.Enabled = Enabled
            TXTNumber.Enabled = Enabled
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
            Throw
        End Try
    End Function
#End Region
#Region "Enabling Parent Form Buton Controls"
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling Button Controls"
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling Parent Form Key Controls"
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling Key Controls"
    ''' <summary>
    ''' Toggles the three key inputs: branch, product and account.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)

        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAccountID.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling ParentForm SubKey Functions"
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling SubKey Functions"
    ''' <summary>
    ''' Toggles the find buttons beside the key inputs. These are HTML controls, so they use
    ''' Disabled instead of Enabled, and the flag is inverted.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAccountID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled

            ' The class is removed before the new one is added, so the button's style ("find" or
            ' "finddisabled") follows the Disabled state just set.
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
#End Region
#Region "Enabling ParentForm SubFunctions"
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Enabling SubFunctions"
    ''' <summary>
    ''' Same pattern as FnEnableSubKeyCtls, applied to the seller and service provider find buttons
    ''' that belong to the detail fields.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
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
#End Region
#Region "Get or Set Additional Info"
    ''' <summary>
    ''' Only the set direction does anything. When SetXml is True, it copies column CtlName of row 0
    ''' of table TableName into Hdnxml. When SetXml is False, nothing is read or written. Row 0 must
    ''' exist, or the indexer throws.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Clear DataSet"
    ''' <summary>
    ''' Resets dsFlds to an all-blank state so the next save or server call sends no leftover
    ''' values.
    ''' </summary>
    Function FnClearDataset()
        Try
            ' Row 0 is created on demand because all later code addresses Rows(0) directly. Every
            ' column named below must exist in the table schema, or the assignment throws.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drCTL As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCTL)

            End If
            ' Columns with a D prefix pair with the DTXT display boxes; the others pair with the
            ' entry controls that FnClearCtls blanks.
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
                .Item("BasePrice") = ""
                .Item("CGSTAmount") = ""
                .Item("CGSTpercentage") = ""
                .Item("SGSTAmount") = ""
                .Item("SGSTpercentage") = ""
                .Item("UTGSTAmount") = ""
                .Item("UTGSTpercentage") = ""
                .Item("IGSTAmount") = ""
                .Item("IGSTpercentage") = ""
                .Item("TDSAmount") = ""
                .Item("TDSpercentage") = ""
                .Item("OnNumberOf") = ""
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
                .Item("Category") = ""
            End With
            ' TBLCONTROLDEF holds page-level values that match the hidden fields HDN_HDU_PK_ID,
            ' HDN_URL, HDNDynTlBrChange and HDNDisableAll.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drCTLDEF As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCTLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' TBLOMTASK is given a row 0 by the same pattern before the whole dataset is passed to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)

            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Show All Fields"
    ''' <summary>
    ''' Switches the page between modes. With True, the detail inputs and their find buttons open,
    ''' the key inputs and key find buttons lock, and focus goes to the first detail field. With
    ''' False, the reverse happens and focus goes to TXTBrID. Passing IsSetFocus False skips the
    ''' focus step.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page, all four parent-form groups are switched off whatever the mode.
            ' Otherwise they follow the same split as the local controls: for ShwNonKeyflds=False,
            ' the parent non-key calls get False and the parent key calls get True.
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

            ' Focus is only requested after the enable calls, because both focus helpers test
            ' Enabled and would skip a control that is still locked.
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
#End Region
#Region "Set Focus to First Control"
    ''' <summary>
    ''' Focuses the branch key box when it is enabled. As in FnFocusToFirstCtl, both branches are
    ''' identical.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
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
#End Region

#Region "Executes other functions and assigns the final value to proper controls."
    ''' <summary>
    ''' Saves the form. It fills dsFlds from the controls, stamps evDateTime, serializes the dataset
    ''' and sends it to objOMan.FnSetToDB with blnAllowOverride converted to a string. It then loads
    ''' element 1 of the reply back into dsFlds and returns element 0.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim RtnTaskMsg() As String
            RtnTaskMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            ' The reply overwrites dsFlds, so any values the server changed become the page's data
            ' before FnExecuteTask runs.
            objXmlMsg.FuncGetXMLString(RtnTaskMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = RtnTaskMsg(0)
            ' FnExecuteTask runs last so that it reads evTaskName from the data just returned by
            ' the server, not from what was sent.
            FnExecuteTask() '-- added
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Executes other functions and assigns the final value to proper controls."
    ''' <summary>
    ''' Runs exactly the same save round trip as FnExecuteValues, including the FnSetToDB call and
    ''' the task execution, and returns element 0 of the reply.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim RtnTaskMsg() As String
            RtnTaskMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(RtnTaskMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = RtnTaskMsg(0)
            FnExecuteTask() '-- added

        Catch
            Throw
        End Try
    End Function

#End Region
#Region "Raises the UIEvent in server and Gets the dataset."
    ''' <summary>
    ''' Reports a control event to the server. CtlName and EventName go to objOMan.FnCallFrmUIEvent
    ''' together with the serialized form data. Unlike the save path, blnAllowOverride is passed
    ''' without string conversion. The reply is loaded back into dsFlds and element 0 is returned.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RtnTaskMsg() As String
            RtnTaskMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnTaskMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = RtnTaskMsg(0)
            FnExecuteTask() '-- added
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page_Init functions"
    ''' <summary>
    ''' Page start-up round trip. It does not call FnAssignToDataset, so dsFlds is sent as it stands
    ''' apart from the fresh evDateTime stamp.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RtnTaskMsg() As String
            RtnTaskMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnTaskMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = RtnTaskMsg(0)
            FnExecuteTask() '-- added
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "splits the task string with |"
    ''' <summary>
    ''' Splits a "|"-separated task list. With a function name, it builds one JavaScript call per
    ''' task; for example, "A|B" with "FnExecuteTasks" yields
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, it runs each task on the
    ''' server through FnExeCuteServerTasks and returns Nothing, because strErrcode is never
    ''' assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrEntVars() As String
            Dim i, intMaxInd As Integer
            Dim strErrcode As String
            arrEntVars = Split(Value, "|")
            intMaxInd = arrEntVars.Length() - 1
            For i = 0 To intMaxInd

                ' Split never returns an empty array, so an empty Value still gives one pass, with
                ' an empty task name.
                If Not FnName = "" Then
                    strErrcode &= FnName & "('" & arrEntVars(i) & "');"
                Else
                    FnExeCuteServerTasks(arrEntVars(i))
                End If
            Next
            Return strErrcode
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Executes the tasks received as a dataset after other functions"
    ''' <summary>
    ''' Anything partaining to task message has to be coded in this function
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState so it survives into the postback that the browser
            ' script may cause.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strTasks As String

            ' With no task name, the method does nothing and returns Nothing.
            If ViewState("ScrTaskName") <> "" Then

                ' The browser side gets one FnExecuteTasks call per task, wrapped in a startup
                ' script block.
                strTasks = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two registration keys are used because RegisterStartupScript keeps only the
                ' first script registered under a key per request. A call from the IsFromPB path
                ' therefore does not suppress, and is not suppressed by, a normal round trip's
                ' script.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strTasks)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strTasks)
                End If

                ' The same task list is then run on the server, so every task is executed on both
                ' sides. After that, AsgnEntColintoStorage is called.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()

            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#End Region
End Class
