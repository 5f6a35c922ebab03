' Moves data between the page's dataset dsFlds and its web controls for a share-opening entry
' form, and switches which controls the user can edit. FnRetriveFromDs reads row 0 of TBLCONTROL,
' CUS_tShrInstLdgrHdr and TBLCONTROLDEF into the controls. FnClearDataset writes blanks and zeros
' into the same columns, so a clear followed by a retrieve empties the form. Both first add an
' empty row to any of these tables, or to TBLOMTASK, that has none, which keeps Rows(0) valid.
' FnShowNonKeyFlds flips the form between key entry and detail entry, FnLoadBsnsOptns configures
' the TTBCusShrOpening grid from the form, and FnExecuteValues saves through objOMan and reloads
' the reply into dsFlds.
Imports System.Data.SqlClient
Imports TTConnect
Imports TTexception
Imports TTDataAccess
Imports OM_CustInfo
Imports TTDBCommon
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Status labels are filled from FnRtnColValue before any table row is read, so they are
    ''' already set if a later step throws; like every method here, errors are rethrown unchanged by
    ''' a bare Throw.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim drNew As DataRow
            Dim drParentFld As DataRow
            Dim drCtrlDef As DataRow
            Dim drOMTask As DataRow
            ' Adds a new row when the table is empty so that Rows(0) below exists; the same guard
            ' is repeated for each table this method reads.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drParentFld = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drParentFld)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(.Item("CHKForIDH"), "String"))
                HDNImageHdn.Value = FnChkDBNull(.Item("Image"), "String")
                LBLShareAmount.Text = FnChkDBNull(.Item("ShareAmount"), "String")
                TTBCusShrOpening.GetXML = FnChkDBNull(.Item("BOXML"), "String")
                ' HdrCnt and GetGridRowsCnt are read as Int32, matching the 0 that FnClearDataset
                ' stores in them.
                TTBCusShrOpening.GetHdrCnt = FnChkDBNull(.Item("HdrCnt"), "Int32")
                TTBCusShrOpening.GetTotalXML = FnChkDBNull(.Item("TotalXML"), "String")
                TTBCusShrOpening.GetDeletedRec = FnChkDBNull(.Item("DeletedRec"), "String")
                TTBCusShrOpening.ShowPending = FnChkDBNull(.Item("AppropReq"), "String")
                TTBCusShrOpening.GetPendingApp = FnChkDBNull(.Item("PendingApp"), "String")
                TTBCusShrOpening.GetActualApp = FnChkDBNull(.Item("ActualApp"), "String")
                TTBCusShrOpening.BusnColumns = FnChkDBNull(.Item("BusnColumns"), "String")
                TTBCusShrOpening.BusnHdnColumns = FnChkDBNull(.Item("BusnHdnColumns"), "String")
                TTBCusShrOpening.GetGridRowsCnt = FnChkDBNull(.Item("GetGridRowsCnt"), "Int32")

                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                HDNOprtnMode.Value = FnChkDBNull(.Item("OprtnMode"), "String")
                HDNTxnSrc.Value = FnChkDBNull(.Item("TxnSrc"), "String")
                HDNImageHdn.Value = FnChkDBNull(.Item("ImageHdn"), "String")
                HDNCusID.Value = FnChkDBNull(.Item("CusID"), "String")
                HdnSusTxnID.Value = FnChkDBNull(.Item("ShrSusTxnID"), "String")
                HdnSusTxnAmt.Value = FnChkDBNull(.Item("SusTxnAmt"), "String")
                HdnBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                ' CDate parses the stored value under the current culture, and the result is
                ' rewritten as day/month/year; a non-empty value that cannot be parsed throws and
                ' is passed on to the caller.
                If HdnBusnsDate.Value <> "" Then HdnBusnsDate.Value = CDate(HdnBusnsDate.Value).ToString("dd/MM/yyyy")
                ' The visible text boxes change only when the hidden value is non-empty, so an
                ' empty stored ID or amount leaves the text boxes as they were.
                If HdnSusTxnID.Value <> "" Then TXTShrSusTxnID.Text = HdnSusTxnID.Value
                If HdnSusTxnAmt.Value <> "" Then TXTSusTxnAmt.Text = HdnSusTxnAmt.Value
            End With

            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(drNew)
            End If
            With dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)
                DTXTOprID.Text = FnChkDBNull(.Item("DOprID"), "String")
                TXTOprID.Text = FnChkDBNull(.Item("OprID"), "String")
                LBLBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                CBOCyID.ClearSelection()
                ' A value that no list item has leaves no item selected; after FnClearDataset
                ' stores "" in CyID, the list's "" item is selected.
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                ' InsGrpID and NoOfShr are read as Double; FnClearDataset resets both to 0 rather
                ' than to an empty string.
                TTNInsGrpID.Text = FnChkDBNull(.Item("InsGrpID"), "Double")
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                TTNNoOfShr.Text = FnChkDBNull(.Item("NoOfShr"), "Double")
                LBLShrAmt.Text = FnChkDBNull(.Item("ShrAmt"), "String")
                TXTCertNo.Text = FnChkDBNull(.Item("CertNo"), "String")
                TXTDistFrom.Text = FnChkDBNull(.Item("DistFrom"), "String")
                TXTDistTo.Text = FnChkDBNull(.Item("DistTo"), "String")
                HDNPrdID.Value = FnChkDBNull(.Item("PrdID"), "String")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drCtrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCtrlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            ' TBLOMTASK gets its row before FnGetOMTaskGroup receives the dataset, the same
            ' precondition FnClearDataset sets up before calling ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears the account boxes; the branch boxes TXTBrID and DTXTBrID keep their values.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears the detail fields and the hidden values, but not the key fields, which FnClearKeyCtls
    ''' handles.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            TTNNoOfShr.Text = ""
            LBLShrAmt.Text = ""
            LBLShareAmount.Text = ""
            TXTCertNo.Text = ""
            TXTDistFrom.Text = ""
            TXTDistTo.Text = ""

            TXTShrSusTxnID.Text = ""
            TXTSusTxnAmt.Text = ""
            HdnBusnsDate.Value = ""

            ' The grid is cleared unless the toolbar mode in ToolTxt is N, in which case its rows
            ' survive the clear.
            If ToolTxt.Value.Trim <> "N" Then TTBCusShrOpening.Clear()
            HDNImageHdn.Value = ""
            HDNCusID.Value = ""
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
    ''' <summary>
    ''' Resets the key fields: CHKCHKForIDH is unticked, and DTXTOprID, TXTOprID and TTNInsGrpID are
    ''' emptied.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = ""
            TXTOprID.Text = ""
            TTNInsGrpID.Text = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Focus goes to CBOCyID when it is enabled; if it is disabled, no focus call is made.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOCyID.Enabled = True Then SetFocus("CBOCyID")
            Else
                If CBOCyID.Enabled = True Then SetFocus("CBOCyID")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The parent-form boxes are locked through ReadOnly, the inverse of Enabled, so their values
    ''' stay visible.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.ReadOnly = Not Enabled
            TXTAcctID.ReadOnly = Not Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CBOCyID.Enabled = Enabled
            IMGImage.Disabled = Not Enabled
            TTNNoOfShr.Enabled = Enabled
            LBLShrAmt.Enabled = Enabled
            LBLShareAmount.Enabled = Enabled
            TXTCertNo.Enabled = Enabled
            TXTDistFrom.Enabled = Enabled
            TXTDistTo.Enabled = Enabled
            TTBCusShrOpening.Enabled = Enabled
            ' In modes U, H and V the grid stays enabled even when Enabled is False, so its rows
            ' remain usable while the other detail fields are locked; in any other mode it follows
            ' Enabled.
            If ToolTxt.Value.Trim = "U" Or ToolTxt.Value.Trim = "H" Or ToolTxt.Value.Trim = "V" Then
                TTBCusShrOpening.EnableGrid = True
            Else
                TTBCusShrOpening.EnableGrid = Enabled
            End If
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
    ''' Toggles IMGImage, which FnEnableCtls also switches.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            IMGImage.Disabled = Not Enabled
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
    ''' <summary>
    ''' These key controls receive the negated flag from FnShowNonKeyFlds, so they are editable
    ''' exactly when the FnEnableCtls group is not.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CHKCHKForIDH.Enabled = Enabled
            TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            TTNInsGrpID.Enabled = Enabled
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
            ' The find buttons get the CSS class find when enabled and finddisabled otherwise, so
            ' their look follows the Disabled state; the old class is removed first, leaving a
            ' single class value.
            TTFTXTOprID.Disabled = Not Enabled
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Attributes.Remove("Class")
            TTFTTNInsGrpID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTOprID.Attributes.Add("Class", "find")
                TTFTTNInsGrpID.Attributes.Add("Class", "find")
            Else
                TTFTXTOprID.Attributes.Add("Class", "finddisabled")
                TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as FnEnableSubKeyCtls, applied to the branch and account find buttons of the
    ''' parent form.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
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
    ''' <summary>
    ''' Acts only when SetXml is True: the CtlName column of the table's first row is copied into
    ''' Hdnxml. An empty table makes Rows(0) throw, and with SetXml False the call has no effect.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Writes an empty string into text columns and 0 into HdrCnt, GetGridRowsCnt, InsGrpID and
    ''' NoOfShr, in the same rows that FnRetriveFromDs reads. For example, a retrieve afterwards
    ''' sets TXTCertNo to an empty string and fills TTNNoOfShr from 0.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim drNew As DataRow
            Dim drCtrlDef As DataRow
            Dim drParentFld As DataRow
            Dim drOMTask As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drParentFld = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drParentFld)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("CHKForIDH") = ""
                .Item("Image") = ""
                .Item("ShareAmount") = ""
                .Item("BOXML") = ""
                .Item("HdrCnt") = 0
                .Item("TotalXML") = ""
                .Item("DeletedRec") = ""
                .Item("AppropReq") = ""
                .Item("PendingApp") = ""
                .Item("ActualApp") = ""
                .Item("BusnColumns") = ""
                .Item("BusnHdnColumns") = ""
                .Item("GetGridRowsCnt") = 0
                .Item("OprBrID") = ""
                .Item("OprtnMode") = ""
                .Item("TxnSrc") = ""
                .Item("ImageHdn") = ""
                .Item("CusID") = ""
                .Item("ShrSusTxnID") = ""
                .Item("SusTxnAmt") = ""
                .Item("BusnsDate") = ""
            End With
            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(drNew)
            End If
            With dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                .Item("CyID") = ""
                .Item("InsGrpID") = 0
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("NoOfShr") = 0
                .Item("ShrAmt") = ""
                .Item("CertNo") = ""
                .Item("DistFrom") = ""
                .Item("DistTo") = ""
                .Item("PrdID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drCtrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCtrlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ' The OM task row ensured above is handed to ProcClearOMTaskDS to be reset.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches between key entry (ShwNonKeyflds False) and detail entry (True); key controls get
    ''' the negated flag, so only one group is editable. On a child page the parent-form controls
    ''' are turned off in both cases. Example: True on a normal page makes TXTBrID and TXTAcctID
    ''' editable, disables TXTOprID, enables CBOCyID and, with IsSetFocus, focuses CBOCyID.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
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
            ' Passing IsSetFocus False changes which controls are enabled without moving focus.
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
            If IsChildPage Then
                If TXTOprID.Enabled = True Then SetFocus("TXTOprID")
            Else
                If TXTOprID.Enabled = True Then SetFocus("TXTOprID")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Precondition: CBOCyID must have a selected item, since SelectedItem.Value is read directly
    ''' and a missing selection throws.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With TTBCusShrOpening
                ' Every input is assigned to the grid before FnCreateCtrls and FnBuildGrdProp are
                ' called at the end.
                .Currency = CBOCyID.SelectedItem.Value.ToString
                .Operation = TXTOprID.Text.ToString
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
                ' The business date and operating branch come from session values; the menu and
                ' screen IDs are fields 1 and 2 of HdnPageQryStrVal, as returned by
                ' FnRetPageHdnVal.
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With
        Catch
            Throw
        End Try
    End Function
    Private Function FnCallAppropriation()
        Try

            ' Registers client script that runs FnAppropriate for the grid when the page loads;
            ' the key Approp stops a second registration in the same request from adding it again.
            Dim strApp As String = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBCusShrOpening');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", strApp)

            Dim strPenApp As String
            TTBCusShrOpening.GetAcctID = TXTAcctID.Text.ToString
            ' The pending-details script is added only when the grid's ShowPending is exactly Y, a
            ' value that FnRetriveFromDs loads from AppropReq.
            If TTBCusShrOpening.ShowPending = "Y" Then
                strPenApp = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBCusShrOpening');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", strPenApp)
            End If

            ' The grid gets the form's current account, product and branch, the same values that
            ' FnLoadBsnsOptns passes it.
            With TTBCusShrOpening
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
            End With
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Save path: controls are copied into dsFlds, evDateTime is stamped, and the dataset is
    ''' serialized to XML with ColnEntVar and sent to objOMan.FnSetToDB. The reply array's second
    ''' element is XML that is loaded back into dsFlds, and its first element is returned; this is
    ''' the one method here that assigns a return value.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strTmp() As String
            strTmp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strTmp(0)
            ' FnExecuteTask(False) runs after dsFlds has been reloaded from the reply, so it works
            ' on the returned state.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
