' Keeps the page's controls and the shared dsFlds dataset in step, and sends that dataset to
' objOMan. FnAssignToDataset copies control values into row 0 of each table and FnRetriveFromDs
' copies them back, creating a blank row first wherever a table is empty. FnExecuteValues,
' FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs all follow one path: stamp evDateTime, turn
' dsFlds into XML with objXmlMsg, pass it to objOMan, then merge the returned XML back into
' dsFlds. FnExecuteTask then reads evTaskName and emits JavaScript calls for each task.
' FnShowNonKeyFlds switches the form between key-entry mode and detail mode.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports CALLANIX.OM_CustInfo
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports CALLANIXTextFile
Imports CALLANIXDateWeb.GenFun
Imports CALLANIXDateWeb.Validation
Imports System.Web.UI.Control
Imports System.Threading

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page
#Region "WebControls To DataSet"

#Region "Code For TO Assign"
    ''' <summary>
    ''' Copies what the user entered into the first row of each table, so objXmlMsg serialises
    ''' current input. Every caller that talks to objOMan, except FnPageInitFuncs, runs this first;
    ''' otherwise stale dataset values would be sent.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ' A table with no rows gets one blank row so Rows(0) below cannot fail. When rows
            ' already exist, only the first is overwritten and the others are left as they are.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drowTlBrkOne As DataRow
                drowTlBrkOne = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drowTlBrkOne)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = DTXTBrId.Text.ToString()
                ' TXTBrId is cast to TextBox, so it must really be a TextBox or the cast throws
                ' InvalidCastException. TXTCusId is handled the same way further down.
                .Item("BrId") = CType(TXTBrId, TextBox).Text.ToString()
            End With
            If dsFlds.Tables("CUS_tOthBnkAcct").Rows.Count <= 0 Then
                Dim drowTlBrk As DataRow
                drowTlBrk = dsFlds.Tables("CUS_tOthBnkAcct").NewRow()
                dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(drowTlBrk)
            End If
            With dsFlds.Tables("CUS_tOthBnkAcct").Rows(0)
                .Item("DCusId") = DTXTCusId.Text.ToString()
                .Item("CusId") = CType(TXTCusId, TextBox).Text.ToString()
                .Item("BnkName") = VLBBnkName.Text.ToString()
                .Item("BnkBranch") = VLBBnkBranch.Text.ToString()
                ' StDate is stored as the raw text of the control, so its format is whatever was
                ' typed or loaded; nothing is parsed here.
                .Item("StDate") = VLBStDate.Text.ToString()
                .Item("AcctType") = VLBAcctType.Text.ToString()
                .Item("AcctNo") = VLBAcctNo.Text.ToString()
                .Item("PrimaryAcct") = VLBPrimaryAcct.Text.ToString()
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drowSAMGrid As DataRow
                drowSAMGrid = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drowSAMGrid)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                ' The address grid is kept as four values: grid XML, totals XML, deleted rows and
                ' record count. FnRetriveFromDs restores them under the same column names, reading
                ' the count as Int32.
                .Item("Address_GrdXml") = GRDAddress.GetGridXml
                .Item("Address_TotXml") = GRDAddress.GetTotXml
                .Item("Address_DelRows") = GRDAddress.GetDelRows
                .Item("Address_GridRecCnt") = GRDAddress.GetRecCnt
            End With
            '//Below function used for MultipleUpdate Screens for stroring variable
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dRowct As DataRow
                dRowct = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRowct)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The operator branch hidden field goes into TBLCONTROL so it travels to objOMan
                ' with the rest of the dataset.
                .Item("OprBrID") = Me.HDNOprBrID.Value.ToString
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dRowDef As DataRow
                dRowDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = Me.HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = Me.HDN_URL.Value.ToString
                .Item("DynTlBrChange") = Me.HdnDynTlBrChange.Value.ToString
            End With
            ' TBLOMTASK gets a row if it has none, but no fields are written to it here.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowOMTaskGroup As DataRow
                drowOMTaskGroup = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowOMTaskGroup)
            End If
            ' Runs as the last step, after every table is known to hold at least one row.
            ProcClearOMTaskDS(dsFlds)
        Catch
            ' The rethrow keeps the original exception. Rows already added to empty tables stay in
            ' dsFlds.
            Throw
        End Try
    End Function
#End Region
#End Region
#Region "DataSet To WebControls Assign"
#Region "Code For To Retrive"
    ''' <summary>
    ''' Fills the controls from row 0 of each table, the reverse of FnAssignToDataset. A freshly
    ''' added row holds DBNull or column defaults, and those go through FnChkDBNull with the target
    ''' type name before the cast.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The status-bar texts come from entity values through FnRtnColValue, not from the
            ' dataset tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drowTlBrkOne As DataRow
                drowTlBrkOne = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drowTlBrkOne)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                DTXTBrId.Text = CType(FnChkDBNull(.Item("DBrId"), "String"), String)
                CType(TXTBrId, TextBox).Text = CType(FnChkDBNull(.Item("BrId"), "String"), String)
            End With
            If dsFlds.Tables("CUS_tOthBnkAcct").Rows.Count <= 0 Then
                Dim drowTlBrk As DataRow
                drowTlBrk = dsFlds.Tables("CUS_tOthBnkAcct").NewRow()
                dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(drowTlBrk)
            End If
            With dsFlds.Tables("CUS_tOthBnkAcct").Rows(0)
                DTXTCusId.Text = CType(FnChkDBNull(.Item("DCusId"), "String"), String)
                CType(TXTCusId, TextBox).Text = CType(FnChkDBNull(.Item("CusId"), "String"), String)
                VLBBnkName.Text = CType(FnChkDBNull(.Item("BnkName"), "String"), String)
                VLBBnkBranch.Text = CType(FnChkDBNull(.Item("BnkBranch"), "String"), String)
                VLBStDate.Text = CType(FnChkDBNull(.Item("StDate"), "String"), String)
                VLBAcctType.Text = CType(FnChkDBNull(.Item("AcctType"), "String"), String)
                VLBAcctNo.Text = CType(FnChkDBNull(.Item("AcctNo"), "String"), String)
                VLBPrimaryAcct.Text = CType(FnChkDBNull(.Item("PrimaryAcct"), "String"), String)
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drowSAMGrid As DataRow
                drowSAMGrid = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drowSAMGrid)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                GRDAddress.GetGridXml = CType(FnChkDBNull(.Item("Address_GrdXml"), "String"), String)
                GRDAddress.GetTotXml = CType(FnChkDBNull(.Item("Address_TotXml"), "String"), String)
                GRDAddress.GetDelRows = CType(FnChkDBNull(.Item("Address_DelRows"), "String"), String)

                ' The record count is the only value read with the "Int32" type name, because
                ' GetRecCnt takes an Integer.
                GRDAddress.GetRecCnt = CType(FnChkDBNull(.Item("Address_GridRecCnt"), "Int32"), Integer)
            End With
            '//Below function used for MultipleUpdate Screens for stroring variable
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dRowct As DataRow
                dRowct = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRowct)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Puts the operator branch back into its hidden field, so it survives the next
                ' FnAssignToDataset.
                Me.HDNOprBrID.Value = CType(FnChkDBNull(.Item("OprBrID"), "String"), String)
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dRowDef As DataRow
                dRowDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                Me.HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                Me.HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                Me.HdnDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowOMTaskGroup As DataRow
                drowOMTaskGroup = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowOMTaskGroup)
            End If
            ' Called after TBLOMTASK is given a row, so it always receives a dataset in which that
            ' table is not empty.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

#End Region
#End Region
#Region "Code For clearcontrols"
    ''' <summary>
    ''' Has an empty Try block, so calling it changes nothing.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the detail controls, the address grid and the hidden fields; the key fields are
    ''' left alone. FnClearParentFrmKeyCtls clears those separately. HDNOprBrID is not reset here
    ''' and keeps its value.
    ''' </summary>
    Function FnClearCtls()
        Try
            GRDAddress.ClearGrid()
            VLBBnkName.Text = ""
            VLBBnkBranch.Text = ""
            VLBStDate.Text = ""
            VLBAcctType.Text = ""
            VLBAcctNo.Text = ""
            VLBPrimaryAcct.Text = ""
            HDNBusnsDt.Value = ""
            HDNAcctTypeHdn.Value = ""
            Me.HDN_HDU_PK_ID.Value = ""
            Me.HDN_URL.Value = ""
            Me.HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears both the display copy and the editable TextBox of each key, branch and customer.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try
            DTXTBrId.Text = ""
            CType(TXTBrId, TextBox).Text = ""
            DTXTCusId.Text = ""
            CType(TXTCusId, TextBox).Text = ""
        Catch
            Throw
        End Try
    End Function
    Function FnClearKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Code For DimVariableforGrid"

#End Region

#Region "Code For To Enable"
    ''' <summary>
    ''' Both branches do the same thing. Focus is requested only when VLBBnkName is enabled, so a
    ''' disabled detail area gets no focus call.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If VLBBnkName.Enabled Then
                    SetFocus("VLBBnkName")
                End If
            Else
                If VLBBnkName.Enabled Then
                    SetFocus("VLBBnkName")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' One flag switches the whole detail area on or off. btnAddToGRDAddress is an HTML control
    ''' with a Disabled property, so it takes the inverted flag.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            GRDAddress.Enabled = Enabled
            btnAddToGRDAddress.Disabled = Not Enabled
            VLBBnkName.Enabled = Enabled
            VLBBnkBranch.Enabled = Enabled
            VLBStDate.Enabled = Enabled
            VLBAcctType.Enabled = Enabled
            VLBAcctNo.Enabled = Enabled
            VLBPrimaryAcct.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableBtnCtls(Optional ByVal Enabled As Boolean = True)
        Try
        Catch
            Throw
        End Try
    End Function
    'TO enable disable key ctls 
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        ' Casting to WebControl only needs Enabled, so any WebControl type placed in these slots
        ' works.
        Try
            CType(TXTBrId, WebControl).Enabled = Enabled
            CType(TXTCusId, WebControl).Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the find buttons for the branch and customer keys. The Disabled flag and the CSS
    ''' class are set together so the buttons look the way they behave.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Enabled mangement of TT FIND Application of SubKEy Fields to array name by using control id
            TTFTXTCusId.Disabled = Not (Enabled)
            TTFTXTBrId.Disabled = Not (Enabled)
            ' The class attribute is removed and then re-added, so the final class is "find" when
            ' enabled and "finddisabled" otherwise.
            TTFTXTCusId.Attributes.Remove("Class")
            TTFTXTBrId.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTCusId.Attributes.Add("Class", "find")
                TTFTXTBrId.Attributes.Add("Class", "find")
            Else
                TTFTXTCusId.Attributes.Add("Class", "finddisabled")
                TTFTXTBrId.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Code For GridMethods"
    ''' <summary>
    ''' Only acts when SetXml is True: it copies column CtlName of row 0 of TableName into Hdnxml.
    ''' For example, ("Address_GrdXml", "SAM_tAddDetl", True) puts the saved grid XML into Hdnxml.
    ''' False does nothing. A missing table, or a table with no rows, throws.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Code for clearDataset"
    ''' <summary>
    ''' Resets row 0 of every table to empty strings, and the grid count to 0, rather than DBNull. A
    ''' later FnRetriveFromDs therefore shows blanks. Unlike FnClearCtls, this also clears the key
    ''' columns and OprBrID.
    ''' </summary>
    Function FnClearDataset()
        Try
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drowTlBrkOne As DataRow
                drowTlBrkOne = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drowTlBrkOne)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = ""
                .Item("BrId") = ""
            End With
            If dsFlds.Tables("CUS_tOthBnkAcct").Rows.Count <= 0 Then
                Dim drowTlBrk As DataRow
                drowTlBrk = dsFlds.Tables("CUS_tOthBnkAcct").NewRow()
                dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(drowTlBrk)
            End If
            With dsFlds.Tables("CUS_tOthBnkAcct").Rows(0)
                .Item("DCusId") = ""
                .Item("CusId") = ""
                .Item("BnkName") = ""
                .Item("BnkBranch") = ""
                .Item("StDate") = ""
                .Item("AcctType") = ""
                .Item("AcctNo") = ""
                .Item("PrimaryAcct") = ""
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drowSAMGrid As DataRow
                drowSAMGrid = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drowSAMGrid)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("Address_GrdXml") = ""
                .Item("Address_TotXml") = ""
                .Item("Address_DelRows") = ""
                ' Address_GridRecCnt is given 0, not "", because it is read back as an Int32.
                .Item("Address_GridRecCnt") = 0
            End With
            '//Below function used for MultipleUpdate Screens for stroring variable
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dRowct As DataRow
                dRowct = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRowct)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dRowDef As DataRow
                dRowDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowOMTaskGroup As DataRow
                drowOMTaskGroup = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowOMTaskGroup)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Below funtion is to show fields"
    ''' <summary>
    ''' Switches between key-entry mode and detail mode. For example, with ShwNonKeyflds True on a
    ''' non-child page: the detail controls are enabled, TXTBrId and TXTCusId are disabled, the find
    ''' buttons get "finddisabled", and focus goes to VLBBnkName. False reverses this and focuses
    ''' TXTBrId.
    ''' </summary>
    Function FnShowNonKeyFlds(Optional ByVal ShwNonKeyflds As Boolean = True, Optional ByVal IsSetFocus As Boolean = True)
        Try
            '//Changed on 20090213 For making mutiple update screens
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            ' The page's own controls follow the flag even on a child page, so only the detail
            ' area there can be edited.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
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
#Region "Code For To Set Focus"
    ''' <summary>
    ''' On a child page no focus is set; FnShowNonKeyFlds disables the parent key controls there
    ''' anyway. Otherwise TXTBrId is focused only if it is enabled.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
            Else
                If CType(TXTBrId, WebControl).Enabled Then
                    SetFocus("TXTBrId")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Code For To Execute Values"

    ''' <summary>
    ''' The order matters. Controls go into the dataset first, then the timestamp is added, then the
    ''' dataset is sent through FnSetToDB. Element 1 of the returned array is XML that is merged
    ''' back into dsFlds, and element 0 is returned to the caller. The array must therefore have at
    ''' least two elements.
    ''' </summary>
    Function FnExecuteValues()
        Try

            '// Call to assign aspx page control values to XML

            FnAssignToDataset()

            ' The timestamp uses Global_asax.DateFormat, so objOMan sees the same format on every
            ' call.
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)))

            '//To pass form level control value to OM LookUp


            Dim strOMRetScr As String()
            strOMRetScr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOMRetScr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = strOMRetScr(0)
            ' Runs after the merge, so it sees any evTaskName that the returned XML set.
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function
#End Region
#Region "Code For TO Print Values"

    ''' <summary>
    ''' Follows exactly the same path as FnExecuteValues, including the FnSetToDB call. Only the
    ''' name of the returned value differs.
    ''' </summary>
    Function FnPrintValues()
        Try

            '// Call to assign aspx page control values to XML

            FnAssignToDataset()

            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)))

            '//To pass form level control value to OM Lookup

            Dim strOMRetScr As String()
            strOMRetScr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOMRetScr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = strOMRetScr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Code For TO Excute UI Events"

    ''' <summary>
    ''' Sends the current dataset to FnCallFrmUIEvent together with the control and event names. The
    ''' first element of the returned array is this function's result, and the second is merged back
    ''' into dsFlds before tasks run.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            '// Call to assign aspx page control values to XML
            FnAssignToDataset()

            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)))

            Dim strOMRetScr As String() = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOMRetScr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = strOMRetScr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Privous Methord of Passing Control List and PageName - Not Using Now"

    ''' <summary>
    ''' Unlike the other callers, this does not call FnAssignToDataset first, so the dataset is sent
    ''' as it is, without current control values.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try

            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)))

            Dim strOMRetScr As String() = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strOMRetScr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = strOMRetScr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function

#End Region
#Region "Code For TO Split Task Group and execute javascript function"
    ''' <summary>
    ''' Splits Value on "|". For example, "A|B" with FnName "FnExecuteTasks" returns
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". The result starts as Nothing, which concatenates
    ''' as an empty string. With an empty FnName, each part is passed to FnExeCuteServerTasks
    ''' instead, and Nothing is returned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim i, j As Integer
        Try
            Dim arrySplitGrp As String()

            arrySplitGrp = Split(Value, "|")
            j = arrySplitGrp.Length - 1

            For i = 0 To j
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrySplitGrp(i) & "');"
                Else
                    FnExeCuteServerTasks(arrySplitGrp(i))
                End If
            Next i
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Code For Executing Task"

    ''' <summary>
    ''' Stores evTaskName in ViewState under ScrTaskName so it stays with the page across postbacks.
    ''' For example, "T1|T2" becomes a script block that calls FnExecuteTasks('T1') and
    ''' FnExecuteTasks('T2') when the page loads. The same names are then given to the server-side
    ''' pass, and entity values are stored.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim strExecTaskScript As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            ' ViewState returns Object. In VB, a missing entry compares equal to "", so a missing
            ' task name takes the same path as an empty one.
            If Me.ViewState("ScrTaskName") <> "" Then
                strExecTaskScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    ' A startup script is registered only once per key in a request. Using a
                    ' separate key when IsFromPB is True lets both scripts be emitted in one
                    ' response.
                    RegisterStartupScript("ExecuteTask", strExecTaskScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strExecTaskScript)
                End If

                'To Execute Server Tasks
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")

                ' Called only when at least one task name exists, after both the client and server
                ' task passes.
                AsgnEntColintoStorage()

            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "User Defined Methods"

    ''' <summary>
    ''' Returns fixed XML with one Table element per control name, each holding its caption, all
    ''' under DETAIL. The names match the column and control suffixes used above, such as AcctNo for
    ''' VLBAcctNo. PGCaption holds the page title. A control name not listed here has no caption in
    ''' this XML.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" _
                & "  <Table>" _
                & "    <PageCtlName>AcctNo</PageCtlName>" _
                & "    <PageCtlCaption>Account Number</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>AcctType</PageCtlName>" _
                & "    <PageCtlCaption>Account Type</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>AcctTypeHdn</PageCtlName>" _
                & "    <PageCtlCaption>AcctTypeHdn</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>Address</PageCtlName>" _
                & "    <PageCtlCaption>Address</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>BnkBranch</PageCtlName>" _
                & "    <PageCtlCaption>Bank Branch</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>BnkName</PageCtlName>" _
                & "    <PageCtlCaption>Bank Name</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>BrId</PageCtlName>" _
                & "    <PageCtlCaption>Branch Id</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>BusnsDt</PageCtlName>" _
                & "    <PageCtlCaption>Business Date</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>CusId</PageCtlName>" _
                & "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>OprBrID</PageCtlName>" _
                & "    <PageCtlCaption>OprBrID</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>PGCaption</PageCtlName>" _
                & "    <PageCtlCaption>Other Bank Account</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>PrimaryAcct</PageCtlName>" _
                & "    <PageCtlCaption>Is Primary Account</PageCtlCaption>" _
                & "  </Table>" _
                & "  <Table>" _
                & "    <PageCtlName>StDate</PageCtlName>" _
                & "    <PageCtlCaption>Start Date</PageCtlCaption>" _
                & "  </Table>" _
                & "</DETAIL>"
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Code For Executing Server Tasks"
    ''' <summary>
    ''' Receives each task name from FnSplitTaskGrp when no script function name is given. As
    ''' written, it does nothing and returns Nothing.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
#End Region

End Class
