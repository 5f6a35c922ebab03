Partial Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

#Region "Requests to the middle tier"

    Private Function FnInitScrSessions()


        Try
            Dim strApndStr As String = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strApndStr, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 4)
            End If


            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try

    End Function
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetItAction()

        Try
            Dim strPrntWinID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strPrntWinID & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(strPrntWinID & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(strPrntWinID & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strPrntWinID & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try

    End Function
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim CtlID As String
        Dim StrBld As String
        Dim StrToolTip As String
        Dim StrEnabled As String
        Dim StrVisible As String
        Dim StrReadOnly As String
        Dim StrRowHide As String
        Dim StrClrCtrl As String
        Dim StrFocusToCtrl As String
        Try

            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim row As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                CtlID = ""
                CtlID = Trim(FnChkDBNull(row("CTLID"), "String"))
                StrEnabled = LCase(Trim(FnChkDBNull(row("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(row("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(row("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(row("ROWHIDE"), "String")))
                StrClrCtrl = LCase(Trim(FnChkDBNull(row("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(row("FOCUSTOCTRL"), "String"))
                If CtlID <> "" Then
                    StrBld = StrBld & "FnTaskGroupsProp('" & CtlID & "','" & StrEnabled & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClrCtrl & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
                row = Nothing
            Next
            Return StrBld
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTask As String = FnOMTaskGroupsProp(dsFlds)
            If StrOMTask <> "" Then
                If Not (IsStartupScriptRegistered("OMTask")) Then
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, True)
                End If
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim Isres As Boolean = False

            If ResValue <> Nothing Then
                Dim strXNodePath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim xNode As System.Xml.XmlNode = xmlDoc.SelectSingleNode(strXNodePath)
                If Not (IsNothing(xNode)) Then
                    Dim xNodeCapTag As System.Xml.XmlNodeList = xNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xNodeCapTag.Count > 0 Then
                        xNodeCapTag.Item(0).InnerText = ResValue
                        Isres = True
                    End If
                End If
            End If
            If Isres = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim i As Integer
                Dim StrArrKeyValueTab() As String
                Dim StrArrKeyValuePair() As String
                StrArrKeyValueTab = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To StrArrKeyValueTab.Length - 1
                    If StrArrKeyValueTab(i) <> "" Then
                        ReDim StrArrKeyValuePair(2)
                        StrArrKeyValuePair = FnSplit(StrArrKeyValueTab(i), "|")
                        If StrArrKeyValuePair(0) <> "" AndAlso StrArrKeyValuePair.Length > 1 Then
                            Session(StrArrKeyValuePair(0)) = StrArrKeyValuePair(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrArrDynMnuChng() As String
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    StrArrDynMnuChng = Split(HDNDynTlBrChange.Value, "#")
                    If StrArrDynMnuChng(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrArrDynMnuChng = Split(ViewState("DynTlBar"), "#")
                    If StrArrDynMnuChng(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try

            Dim intLoop As Integer
            Dim StrArrKeyValuePair() As String
            StrArrKeyValuePair = Split(KeyWords, StrSeperator)
            For intLoop = 3 To StrArrKeyValuePair.Length - 1
                Select Case intLoop
                    Case 3
                        TXTBrID.Text = StrArrKeyValuePair(3).ToString
                    Case 4
                        TXTFileNo.Text = StrArrKeyValuePair(4).ToString
                End Select
            Next
            If StrArrKeyValuePair.Length > 2 Then
                Select Case StrArrKeyValuePair(2)
                    Case "C"
                        ToolTxt.Value = StrArrKeyValuePair(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArrKeyValuePair(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnRetSessionVar()

        Try

            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()

        Catch
            Throw
        End Try

    End Function
    Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsTempDs() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(dsTempDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = dsTempDs(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsTempDs() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(dsTempDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = dsTempDs(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsTempDs() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(dsTempDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = dsTempDs(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsTempDs() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(dsTempDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = dsTempDs(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsTempDs() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(dsTempDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = dsTempDs(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsTempDs() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(dsTempDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = dsTempDs(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Data set and controls"

    ''' <summary>The page's fields in TBLCONTROL, one column a field (life policy ...L, property policy ...P), the
    ''' hidden values in TBLCONTROLDEF, the OM's control tasks in TBLOMTASK.</summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            For Each StrCol As String In New String() {"DBrID", "BrID", "DAgentID", "FileNo", "CusName", "DOSan", "LnSancAmt", "PropindName", "CommisnAmt",
                    "ConstCode", "InsforL", "InswthL", "PlcNoL", "PlcMatDtL", "PlcMatAmtL", "ValdtL", "PreamtL",
                    "LstPaiddtL", "LstpaidamtL", "OthDetL", "InsforP", "InswthP", "PlcNoP", "PlcMatDtP", "PlcMatAmtP",
                    "ValdtP", "PreamtP", "LstPaiddtP", "OthDetP"}
                dsFlds.Tables("TBLCONTROL").Columns.Add(StrCol, Type.GetType("System.String"))
            Next
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            For Each StrCol As String In New String() {"HDU_PK_ID", "URL", "DynTlBrChange", "DisableAll"}
                dsFlds.Tables("TBLCONTROLDEF").Columns.Add(StrCol, Type.GetType("System.String"))
            Next
            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            For Each StrCol As String In New String() {"CTLID", "ENABLE", "VISIBLE", "READONLY", "ROWHIDE", "CLEARCTL", "FOCUSTOCTRL"}
                dsFlds.Tables("TBLOMTASK").Columns.Add(StrCol, Type.GetType("System.String"))
            Next
        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            Dim orowRO As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)
            orowRO("DBrID") = DTXTBrID.Text.ToString
            orowRO("BrID") = TXTBrID.Text.ToString
            orowRO("DAgentID") = DTXTAgentID.Text.ToString
            orowRO("FileNo") = TXTFileNo.Text.ToString
            orowRO("CusName") = TXTCusName.Text.ToString
            orowRO("DOSan") = TTDDOSan.Text.ToString
            orowRO("LnSancAmt") = TXTLnSancAmt.Text.ToString
            orowRO("PropindName") = TXTPropindName.Text.ToString
            orowRO("CommisnAmt") = TXTCommisnAmt.Text.ToString
            orowRO("ConstCode") = TXTConstCode.Text.ToString
            orowRO("InsforL") = TXTInsforL.Text.ToString
            orowRO("InswthL") = TXTInswthL.Text.ToString
            orowRO("PlcNoL") = TXTPlcNoL.Text.ToString
            orowRO("PlcMatDtL") = TTDPlcMatDtL.Text.ToString
            orowRO("PlcMatAmtL") = TXTPlcMatAmtL.Text.ToString
            orowRO("ValdtL") = TTDValdtL.Text.ToString
            orowRO("PreamtL") = TXTPreamtL.Text.ToString
            orowRO("LstPaiddtL") = TTDLstPaiddtl.Text.ToString
            orowRO("LstpaidamtL") = TXTLstpaidamtL.Text.ToString
            orowRO("OthDetL") = TXTOthDetL.Text.ToString
            orowRO("InsforP") = TXTInsforP.Text.ToString
            orowRO("InswthP") = TXTInswthP.Text.ToString
            orowRO("PlcNoP") = TXTPlcNoP.Text.ToString
            orowRO("PlcMatDtP") = TTDPlcMatDtP.Text.ToString
            orowRO("PlcMatAmtP") = TXTPlcMatAmtP.Text.ToString
            orowRO("ValdtP") = TTDValdtP.Text.ToString
            orowRO("PreamtP") = TXTPreamtP.Text.ToString
            orowRO("LstPaiddtP") = TTDLstPaiddtP.Text.ToString
            orowRO("OthDetP") = TXTOthDetP.Text.ToString

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            orowRO("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            orowRO("URL") = HDN_URL.Value.ToString
            orowRO("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
            orowRO("DisableAll") = HDNDisableAll.Value.ToString

            If dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim orowRO As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)
            DTXTBrID.Text = CStr(FnChkDBNull(orowRO("DBrID"), "String"))
            TXTBrID.Text = CStr(FnChkDBNull(orowRO("BrID"), "String"))
            DTXTAgentID.Text = CStr(FnChkDBNull(orowRO("DAgentID"), "String"))
            TXTFileNo.Text = CStr(FnChkDBNull(orowRO("FileNo"), "String"))
            TXTCusName.Text = CStr(FnChkDBNull(orowRO("CusName"), "String"))
            TTDDOSan.Text = CStr(FnChkDBNull(orowRO("DOSan"), "String"))
            TXTLnSancAmt.Text = CStr(FnChkDBNull(orowRO("LnSancAmt"), "String"))
            TXTPropindName.Text = CStr(FnChkDBNull(orowRO("PropindName"), "String"))
            TXTCommisnAmt.Text = CStr(FnChkDBNull(orowRO("CommisnAmt"), "String"))
            TXTConstCode.Text = CStr(FnChkDBNull(orowRO("ConstCode"), "String"))
            TXTInsforL.Text = CStr(FnChkDBNull(orowRO("InsforL"), "String"))
            TXTInswthL.Text = CStr(FnChkDBNull(orowRO("InswthL"), "String"))
            TXTPlcNoL.Text = CStr(FnChkDBNull(orowRO("PlcNoL"), "String"))
            TTDPlcMatDtL.Text = CStr(FnChkDBNull(orowRO("PlcMatDtL"), "String"))
            TXTPlcMatAmtL.Text = CStr(FnChkDBNull(orowRO("PlcMatAmtL"), "String"))
            TTDValdtL.Text = CStr(FnChkDBNull(orowRO("ValdtL"), "String"))
            TXTPreamtL.Text = CStr(FnChkDBNull(orowRO("PreamtL"), "String"))
            TTDLstPaiddtl.Text = CStr(FnChkDBNull(orowRO("LstPaiddtL"), "String"))
            TXTLstpaidamtL.Text = CStr(FnChkDBNull(orowRO("LstpaidamtL"), "String"))
            TXTOthDetL.Text = CStr(FnChkDBNull(orowRO("OthDetL"), "String"))
            TXTInsforP.Text = CStr(FnChkDBNull(orowRO("InsforP"), "String"))
            TXTInswthP.Text = CStr(FnChkDBNull(orowRO("InswthP"), "String"))
            TXTPlcNoP.Text = CStr(FnChkDBNull(orowRO("PlcNoP"), "String"))
            TTDPlcMatDtP.Text = CStr(FnChkDBNull(orowRO("PlcMatDtP"), "String"))
            TXTPlcMatAmtP.Text = CStr(FnChkDBNull(orowRO("PlcMatAmtP"), "String"))
            TTDValdtP.Text = CStr(FnChkDBNull(orowRO("ValdtP"), "String"))
            TXTPreamtP.Text = CStr(FnChkDBNull(orowRO("PreamtP"), "String"))
            TTDLstPaiddtP.Text = CStr(FnChkDBNull(orowRO("LstPaiddtP"), "String"))
            TXTOthDetP.Text = CStr(FnChkDBNull(orowRO("OthDetP"), "String"))

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(orowRO("HDU_PK_ID"), "String"))
            HDN_URL.Value = CStr(FnChkDBNull(orowRO("URL"), "String"))
            HDNDynTlBrChange.Value = CStr(FnChkDBNull(orowRO("DynTlBrChange"), "String"))
            HDNDisableAll.Value = CStr(FnChkDBNull(orowRO("DisableAll"), "String"))

            If dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset()
        Try
            For Each StrTbl As String In New String() {"TBLCONTROL", "TBLCONTROLDEF"}
                If dsFlds.Tables(StrTbl).Rows.Count <= 0 Then dsFlds.Tables(StrTbl).Rows.Add(dsFlds.Tables(StrTbl).NewRow)
                For Each Col As DataColumn In dsFlds.Tables(StrTbl).Columns
                    dsFlds.Tables(StrTbl).Rows(0)(Col) = ""
                Next
            Next
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>The detail fields and the hidden values; the key fields are cleared by FnClearKeyCtls.</summary>
    Function FnClearCtls()
        Try
            DTXTAgentID.Text = ""
            TXTCusName.Text = ""
            TTDDOSan.Text = ""
            TXTLnSancAmt.Text = ""
            TXTPropindName.Text = ""
            TXTCommisnAmt.Text = ""
            TXTConstCode.Text = ""
            TXTInsforL.Text = ""
            TXTInswthL.Text = ""
            TXTPlcNoL.Text = ""
            TTDPlcMatDtL.Text = ""
            TXTPlcMatAmtL.Text = ""
            TTDValdtL.Text = ""
            TXTPreamtL.Text = ""
            TTDLstPaiddtl.Text = ""
            TXTLstpaidamtL.Text = ""
            TXTOthDetL.Text = ""
            TXTInsforP.Text = ""
            TXTInswthP.Text = ""
            TXTPlcNoP.Text = ""
            TTDPlcMatDtP.Text = ""
            TXTPlcMatAmtP.Text = ""
            TTDValdtP.Text = ""
            TXTPreamtP.Text = ""
            TTDLstPaiddtP.Text = ""
            TXTOthDetP.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            TXTFileNo.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTCusName.Enabled = Enabled
            TTDDOSan.Enabled = Enabled
            TXTLnSancAmt.Enabled = Enabled
            TXTPropindName.Enabled = Enabled
            TXTCommisnAmt.Enabled = Enabled
            TXTConstCode.Enabled = Enabled
            TXTInsforL.Enabled = Enabled
            TXTInswthL.Enabled = Enabled
            TXTPlcNoL.Enabled = Enabled
            TTDPlcMatDtL.Enabled = Enabled
            TXTPlcMatAmtL.Enabled = Enabled
            TTDValdtL.Enabled = Enabled
            TXTPreamtL.Enabled = Enabled
            TTDLstPaiddtl.Enabled = Enabled
            TXTLstpaidamtL.Enabled = Enabled
            TXTOthDetL.Enabled = Enabled
            TXTInsforP.Enabled = Enabled
            TXTInswthP.Enabled = Enabled
            TXTPlcNoP.Enabled = Enabled
            TTDPlcMatDtP.Enabled = Enabled
            TXTPlcMatAmtP.Enabled = Enabled
            TTDValdtP.Enabled = Enabled
            TXTPreamtP.Enabled = Enabled
            TTDLstPaiddtP.Enabled = Enabled
            TXTOthDetP.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTFileNo.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTfileno.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTAgentID.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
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

    Function FnFocusToFirstCtl()
        Try
            If TXTCusName.Enabled Then SetFocus("TXTCusName")
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstKCtl()
        Try
            If TXTBrID.Enabled Then SetFocus("TXTBrID")
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
