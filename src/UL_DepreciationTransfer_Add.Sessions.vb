Imports TTClasses
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpApplication
Imports System.Web.HttpServerUtility
Imports System.Xml
Imports WELNONO.THEBIZ.VB
Imports WELNONO.Utility.VB

Imports TTTextBox.WebControls

Imports TTTextBox.WebControls.Validators

Partial Public Class UL_DepreciationTransfer_Add

    Inherits System.Web.UI.Page

    Private Function FnInitScrSessions()
        Try
            Dim strPageQryStrVal As String
            strPageQryStrVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPageQryStrVal, 1) + "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPageQryStrVal, 2) + "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPageQryStrVal, 3) + "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPageQryStrVal, 4)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function


    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then Ctrl.Checked = True Else Ctrl.Checked = False
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType) As Object
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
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
            Dim strPageID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strPageID & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strPageID & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strPageID & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strPageID & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim strReturn As String
            Dim strCtlId, StrEnb, StrVsbl, StrOprtnRdOnly, strRowHide, strClearCtrl, strFocusToCtrl As String
            Dim RowIndex As Integer
            For RowIndex = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(RowIndex)
                    strCtlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    strClearCtrl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    strFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    StrEnb = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVsbl = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrOprtnRdOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    strRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    If (strCtlId <> "") Then
                        strReturn += "FnTaskGroupsProp('" & strCtlId & "','" & StrEnb & "','" & StrVsbl & "','" & StrOprtnRdOnly & "','" & strRowHide & "','" & strClearCtrl & "')" & vbNewLine
                        If (strFocusToCtrl <> "") Then
                            ViewState("FocusToCtrl") = strFocusToCtrl
                            SetFocus(strFocusToCtrl)
                        End If
                    End If
                End With
            Next
            FnOMTaskGroupsProp = strReturn
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strTasks As String
            strTasks = FnOMTaskGroupsProp(dsFlds)
            If strTasks <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strTasks
                    ProcRegStartOMTask(strTasks, False)
                Else
                    ViewState("OMTaskGroup") = strTasks
                    ProcRegStartOMTask(strTasks, True)
                End If
            End If
            Exit Function
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnExists As Boolean = False
            Dim xmlSubNodeList As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strMainNodePath As String
            If ResValue <> Nothing Then
                strMainNodePath = "DETAIL/Table[PageCtlName='" + StrName + "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strMainNodePath)
                If Not IsNothing(xmlNode) Then
                    xmlSubNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlSubNodeList.Count > 0 Then
                        xmlSubNodeList.Item(0).InnerText = ResValue
                        blnExists = True
                    End If
                End If
            End If
            If blnExists = True Then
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
            Dim strSessionValue() As String, strTempValue() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                strSessionValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim RowIndex As Integer
                For RowIndex = 0 To strSessionValue.Length() - 1
                    If strSessionValue(RowIndex) <> "" Then
                        ReDim strTempValue(2)
                        strTempValue = FnSplit(strSessionValue(RowIndex), "|")
                        If strTempValue(0) <> "" Then
                            Session(strTempValue(0)) = strTempValue(1)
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

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID" : FnFillcombo(CBOCyID, "cy")
            End Select
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    Dim ArrDynToolBar() As String = Split(HDNDynTlBrChange.Value, "#")
                    If ArrDynToolBar(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim ArrDynToolBar() As String = Split(ViewState("DynTlBar"), "#")
                    If ArrDynToolBar(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim strListItems As String = "<Select>", i As Integer, dsListItems As DataSet
            Dim strListSelVal As String = ""
            Dim ActRowsCount As Integer
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsListItems = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strListItems = ctrlName.SelectedItem.Text
                strListSelVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))
            If dsListItems.Tables.Count > 0 Then
                With dsListItems.Tables(0)
                    If .Rows.Count > 0 Then
                        For i = 0 To .Rows.Count - 1
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(i).Item(0), .Rows(i).Item(1)))
                            Else
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(i).Item(0), .Rows(i).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ctrlName.Items.FindByValue(FnChkDBNull(strListSelVal, "String")).Selected = True
            Exit Function
        Catch
            Throw
        End Try
    End Function

    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim dsTxnAmt As New DataSet, dsTempParam As New DataSet, dblTotTxnAmount As Double, ColAttr As DataColumnCollection
            Dim intRCount As Integer, intIRC As Integer, MatchFound As Boolean, intCRC As Integer
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.tYes And Not IsNothing(objDenom) Then
                If objBOCtrl.GetXML <> "" Then
                    Dim dtrNew As DataRow, dtrCur As DataRow
                    dsTxnAmt = New DataSet
                    dsTxnAmt.Tables.Add("Table")
                    ColAttr = dsTxnAmt.Tables(0).Columns
                    dsTxnAmt.Tables(0).TableName = "ITEMDET"
                    intRCount = 0
                    dsTxnAmt.DataSetName = "DenomDet"
                    With ColAttr
                        .Add("CyID", System.Type.GetType("System.String"))
                        .Add("Amount", System.Type.GetType("System.String"))
                        .Add("DenAmt", System.Type.GetType("System.String"))
                        .Add("TxnType", System.Type.GetType("System.String"))
                    End With
                    dsTempParam = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    For intIRC = 0 To dsTempParam.Tables(0).Rows.Count - 1
                        If dsTxnAmt.Tables(0).Rows.Count > 0 Then
                            MatchFound = False
                            For intCRC = 0 To dsTxnAmt.Tables(0).Rows.Count - 1
                                If dsTempParam.Tables(0).Rows(intIRC)("CyID") = dsTxnAmt.Tables(0).Rows(intCRC)("CyID") Then
                                    dblTotTxnAmount = CDbl(dsTempParam.Tables(0).Rows(intIRC)("TxnAmount")) + dblTotTxnAmount
                                    MatchFound = True
                                    Exit For
                                Else
                                    dblTotTxnAmount = dsTempParam.Tables(0).Rows(intIRC)("TxnAmount")
                                End If
                            Next
                        Else
                            dblTotTxnAmount = dsTempParam.Tables(0).Rows(intIRC)("TxnAmount")
                        End If
                        If Not MatchFound Then
                            dtrNew = dsTxnAmt.Tables(0).NewRow()
                            dsTxnAmt.Tables(0).Rows.Add(dtrNew)
                            dtrCur = dsTxnAmt.Tables(0).Rows(intRCount)
                            dtrCur("CyID") = dsTempParam.Tables(0).Rows(intIRC)("CyID")
                            dtrCur("Amount") = dblTotTxnAmount
                            dtrCur("DenAmt") = "0"
                            dtrCur("TxnType") = dsTempParam.Tables(0).Rows(intIRC)("Option")
                            dtrCur = Nothing : intRCount = intRCount + 1
                        Else
                            For intCRC = 0 To dsTxnAmt.Tables(0).Rows.Count - 1
                                If dsTempParam.Tables(0).Rows(intIRC)("CyID") = dsTxnAmt.Tables(0).Rows(intCRC)("CyID") Then
                                    dsTxnAmt.Tables(0).Rows(intCRC)("Amount") = CDbl(dsTxnAmt.Tables(0).Rows(intCRC)("Amount")) + CDbl(dsTempParam.Tables(0).Rows(intIRC)("TxnAmount"))
                                    dsTxnAmt.Tables(0).Rows(intCRC)("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(dsTxnAmt)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKyVal() As String
            StrKyVal = Split(KeyWords, StrSeperator)
            Dim Cnt As Integer
            For Cnt = 3 To StrKyVal.Length() - 1
                Select Case Cnt
                    Case 3
                        HDNOprBrID.Value = StrKyVal(3).ToString()
                    Case 4
                        FnSetBlnValue(CHKCHKForIDH, StrKyVal(4).ToString())
                    Case 5
                        TXTOprID.Text = StrKyVal(5).ToString()
                    Case 6
                        LBLBusnDt.Text = StrKyVal(6).ToString()
                    Case 7
                        TTNInsGrpID.Text = StrKyVal(7).ToString()
                End Select
            Next
            If StrKyVal.Length > 1 Then
                Dim strVUCode As String = StrKyVal(2)
                If strVUCode = "C" Then
                    ToolTxt.Value = "M"
                ElseIf strVUCode = "" Then
                    ToolTxt.Value = "Z"
                Else
                    ToolTxt.Value = StrKyVal(2)
                End If
                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"
                End If
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetSessionVar()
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

    Public Function FnSaveValues()
        Try
            Dim strRtn() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("dd MM yyyy"), blnOmWriteXML)
            strRtn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRtn(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            Dim strReturn() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", "" + FnDateTimeStamp("dd MM yyyy"), blnOmWriteXML)
            strReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strReturn(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

End Class
