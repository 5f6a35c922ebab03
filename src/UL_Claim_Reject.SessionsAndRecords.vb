' Code-behind for a claim page that moves screen state between controls, view state, session and
' the shared data set dsFlds, and sends that data set as XML to the objOMan component to save,
' fetch, delete and list values. Each data call follows the same steps: FnAssignToDataset copies
' fields into dsFlds, evDateTime is stamped, FuncSetXMLString serializes the data set, and the
' objOMan call returns a string array. Element 1 of that array is XML that is read back into
' dsFlds, and element 0 is returned to the caller before FnExecuteTask(False) runs. Session
' entries carry toolbar actions and key fields between parent and child pages. Rows of TBLOMTASK
' become client script registered at startup.
Imports System.Xml
Imports WELNONOFRW.FRW
Partial Public Class UL_Claim_Reject

    Inherits System.Web.UI.Page

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' FnRtnBlnValue: Get checkbox value
    ''' </summary>
    ''' <returns>"Y" or "N" </returns>
    ''' -----------------------------------------------------------------------------
    Private Function FnRtnBlnValue(ByVal Ctrl) As String

        ' Ctrl is untyped, so Checked is resolved late at run time; a control with no Checked
        ' member raises an error that is rethrown.
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' FnChkDBNull: Check for null values of fields
    ''' </summary>
    ''' <returns>String values</returns>
    ''' ------------------------------------------------------------------------------
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' StrType is trimmed and compared case-insensitively. DBNull becomes "" for "String"
            ' and 0 for the four numeric names; any other type name leaves the value as it is.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then
                        strValue = 0
                    End If
            End Select
            ' Line breaks are removed rather than replaced with spaces, so "a" CR LF "b" becomes
            ' "ab". Replace returns a string, so a numeric DBNull comes back as "0".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            FnChkDBNull = Trim(strValue)
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' FnVerifyChildPage: If child page
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function FnVerifyChildPage()

        Try

            ' A missing CHILD parameter means not a child page, and "YES" or "NO" set the flag
            ' exactly. Any other value leaves IsChildPage as it was.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ' The flag is kept in ViewState so that later postbacks can read it.
            ViewState("IsChildPage") = IsChildPage
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnGetItAction()
        Dim strScrId As String

        Try
            ' The screen id from the hidden query value prefixes the session keys, so several
            ' screens in one session do not share entries.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                ' Both entries must exist. The parent toolbar action becomes evOprtnTag, and then
                ' the CALLED key string is unpacked into the page controls.
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Call FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    Call ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds one script line per TBLOMTASK row with a non-empty CTLID, for example
    ''' FnTaskGroupsProp('TXTRefiId','y','n','','','') with the flag columns lowercased. The result
    ''' starts as Nothing, so a table with no usable rows returns Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As System.Data.DataSet) As String
        Dim TaskFocus As String
        Dim strCtlId As String
        Dim strTask As String
        Dim strTaskValue As String
        Dim strEnable As String
        Dim strVisible As String
        Dim strReadOnly As String
        Dim strDrpDDisable As String
        Dim dtrOMTaskDS As DataRow
        Dim i As Integer
        Try
            With dsFlds
                For i = 0 To .Tables("TBLOMTASK").Rows.Count - 1
                    dtrOMTaskDS = .Tables("TBLOMTASK").Rows(i)
                    strTaskValue = ""
                    strCtlId = Trim(FnChkDBNull(dtrOMTaskDS.Item("CTLID"), "String"))
                    strEnable = LCase(Trim(FnChkDBNull(dtrOMTaskDS.Item("ENABLE"), "String")))
                    strVisible = LCase(Trim(FnChkDBNull(dtrOMTaskDS.Item("VISIBLE"), "String")))
                    strReadOnly = LCase(Trim(FnChkDBNull(dtrOMTaskDS.Item("READONLY"), "String")))
                    strDrpDDisable = LCase(Trim(FnChkDBNull(dtrOMTaskDS.Item("ROWHIDE"), "String")))
                    strTask = LCase(Trim(FnChkDBNull(dtrOMTaskDS.Item("CLEARCTL"), "String")))
                    TaskFocus = Trim(FnChkDBNull(dtrOMTaskDS.Item("FOCUSTOCTRL"), "String"))
                    If Not strCtlId = "" Then
                        FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & strCtlId & "','" & strEnable & "','" & strVisible & "','" & strReadOnly & "','" & strDrpDDisable & "','" & strTask & "')" & vbCrLf
                        ' Rows with an empty CTLID are skipped together with their focus value.
                        ' When several rows name a focus control, each later row overwrites the
                        ' earlier one.
                        If Not TaskFocus = "" Then
                            ViewState("FocusToCtrl") = TaskFocus
                            SetFocus(TaskFocus)
                        End If
                    End If
                    dtrOMTaskDS = Nothing
                Next
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As System.Data.DataSet)
        Dim strOMTaskGroups As String ' Returns the Event String which oms return 
        Try
            strOMTaskGroups = FnOMTaskGroupsProp(dsFlds)
            ' In VB, Nothing compares equal to "", so an empty result from FnOMTaskGroupsProp
            ' registers nothing.
            If Not strOMTaskGroups = "" Then
                ' Both branches store the script the same way. The second argument tells
                ' ProcRegStartOMTask whether a startup script named "OMTask" is already
                ' registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOMTaskGroups
                    Call ProcRegStartOMTask(strOMTaskGroups, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroups
                    Call ProcRegStartOMTask(strOMTaskGroups, True)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnAssigned As Boolean
        Dim dcXmlNodeList As XmlNodeList
        Dim DocNode As XmlNode
        Dim strNodPath As String
        Try
            blnAssigned = False
            ' An empty ResValue equals Nothing in VB, so an empty resource string keeps the
            ' existing caption.
            If ResValue <> Nothing Then
                ' Finds the DETAIL/Table element whose PageCtlName matches StrName, then
                ' overwrites the first PageCtlCaption under the same parent. The change is made in
                ' xmlDoc itself, and ResValue is returned only when a caption was actually
                ' written.
                strNodPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                DocNode = xmlDoc.SelectSingleNode(strNodPath)
                If IsNothing(DocNode) = False Then
                    dcXmlNodeList = DocNode.ParentNode.SelectNodes("PageCtlCaption")
                    If dcXmlNodeList.Count > 0 Then
                        dcXmlNodeList.Item(0).InnerText = ResValue
                        blnAssigned = True
                    End If
                End If
            End If
            If blnAssigned = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()
        Dim strArSesSprtdVals() As String
        Dim strArSesValues() As String
        Dim intSsnVl As Integer
        Dim i As Integer
        Try
            ' evOMSessionValue holds "name|value" pairs separated by commas. For example "A|1,B|2"
            ' sets Session("A")="1" and Session("B")="2".
            If FnRtnColValue("evOMSessionValue") <> "" Then
                strArSesSprtdVals = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To strArSesSprtdVals.Length - 1
                    If strArSesSprtdVals(i) <> "" Then
                        ReDim strArSesValues(2)
                        strArSesValues = FnSplit(strArSesSprtdVals(i), "|")
                        ' Entries with an empty name or without a pipe are skipped. Any parts
                        ' after the second are ignored, so "A|1|2" stores "1".
                        If strArSesValues(0) <> "" AndAlso strArSesValues.Length > 1 Then
                            Session(strArSesValues(0)) = strArSesValues(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' When the splitter does not occur, Split returns a one-element array that holds the
            ' whole value.
            FnSplit = Split(Value, Splitter)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnCtlSpecTasks(ByVal CtlID As String)

        Try
            Select Case CtlID
                Case Else '  No Action
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim RecordModSp() As String
        Dim RecordSp() As String
        Try
            ' The hidden field holds a "#"-separated value whose first part is a toolbar action.
            ' In a normal pass the value moves into ViewState when that action differs from
            ' ToolTxt; in the error-message pass it moves back when the actions match.
            If IsFrmErrMsg = False Then
                'Check whether the Toolbar status changed during processing
                If HdnDynTlBrChange.Value <> "" Then
                    RecordModSp = Split(HdnDynTlBrChange.Value, "#")
                    If RecordModSp(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    RecordSp = Split(ViewState("DynTlBar"), "#")
                    If RecordSp(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnFillcombo(ByVal ctrlName As Web.UI.WebControls.DropDownList, ByVal strPurpose As String)

        Dim i As Integer
        Dim val As String
        Dim Txt As String
        Dim resultSet As DataSet
        Dim dt As DataTable
        Dim row As DataRow
        Dim col As DataColumn
        Try

            Txt = "<Select>"
            val = ""
            ' The timestamp is refreshed before the list request is serialized.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            resultSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The previous selection's value is captured before the list is cleared, so it can be
            ' selected again after the list is rebuilt.
            If Not IsNothing(ctrlName.SelectedItem) Then
                Txt = ctrlName.SelectedItem.Text
                val = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The leading "<Select>" item has an empty value, so an unselected list submits "".
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))

            If resultSet.Tables.Count > 0 Then
                dt = resultSet.Tables(0)
                If dt.Rows.Count > 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        ' With two or more columns, the first is the text and the second the
                        ' value, so the row ("Cash","C") shows Cash and submits C. A single column
                        ' serves as both text and value.
                        If dt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(dt.Rows(i).Item(0), dt.Rows(i).Item(1)))
                        Else
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(dt.Rows(i).Item(0), dt.Rows(i).Item(0)))
                        End If
                    Next
                End If
                dt = Nothing
            End If
            Dim itmPrev As System.Web.UI.WebControls.ListItem = ctrlName.Items.FindByValue(FnChkDBNull(val, "String"))
            If Not IsNothing(itmPrev) Then
                itmPrev.Selected = True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim i As Integer
        Try
            Dim arKeyVals() As String
            ' Part 2 of the split is the toolbar action, part 4 fills TXTRefiId and part 5 fills
            ' TXTRefiAc; part 3 and any part after 5 are ignored.
            arKeyVals = Split(KeyWords, StrSeperator)

            For i = 3 To arKeyVals.Length - 1

                Select Case i

                    Case 3
                    Case 4
                        CType(TXTRefiId, Web.UI.WebControls.TextBox).Text = arKeyVals(4).ToString
                    Case 5
                        CType(TXTRefiAc, Web.UI.WebControls.TextBox).Text = arKeyVals(5).ToString


                End Select
            Next

            If arKeyVals.Length > 2 Then
                Select Case arKeyVals(2)
                    ' Action "C" is kept in ToolTxt but runs toolbar action "M", and an empty
                    ' action becomes "Z". With fewer than three parts, ToolTxt is set to "Z"
                    ' without calling FnToolbarActions.
                    Case "C"
                        ToolTxt.Value = arKeyVals(2)
                        Call FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arKeyVals(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnAsgnSessionVar()
        Try
            ' An empty temporary tag also equals Nothing, so the first letter of evOprtnTag is
            ' used instead. "G" is mapped to "N" in both branches.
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

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnRetSessionVar()
        Try
            ' Reads back the action stored by FnAsgnSessionVar and pushes it into evOprtnTag and
            ' the data set.
            ToolTxt.Value = Session("ParentPgAction")
            Call FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            Call FnAssignToDataset()
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnSaveValues()
        Dim strValues() As String ' Returns the Event String which oms return 
        Try
            ' Grid edits are applied before the fields are copied, so both reach the saved XML.
            Call FnGridUpdate()
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strValues(0)
            Call FnExecuteTask(False)
            ' The detail grid is emptied after saving, so it shows nothing until it is bound
            ' again.
            gridclaimdet.DataSource = Nothing
            gridclaimdet.Columns.Clear()
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnRetValues() As String
        Dim strValues() As String ' Returns the Event String which oms return 
        Dim dtsResult, dtsSrtd As Data.DataSet
        Try
            gridclaim.Visible = True
            gridclaimdet.Visible = True
            Call FnAssignToDataset()
            Call FnRetriveFromDs()
            ' The first call runs the server-side click of BTNClaimProcess_new. Status "-1" means
            ' element 1 carries grid XML.
            strValues = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)
            If strValues(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(strValues(1), "")
                gridclaim.DataSource = dsclaim.Tables("GRID_DETAIL")
                gridclaim.DataBind()
                dtsResult = dsclaim.Copy
                ' The full reply XML is kept in btnHidden so that later postbacks can rebuild the
                ' grids without another call.
                btnHidden.Value = dtsResult.GetXml
                gridclaimdet.DataSource = dtsResult.Tables("Table1")
                gridclaimdet.DataBind()
                Dim strtempTot As String
                Dim objStrManip As New WELNONOFRW.FRW.TTDeveloper.StrManip
                Dim resultSet As New DataSet
                Dim dt As New DataTable
                Dim otempresultSet As DataSet
                Dim otempdt As New DataTable
                Dim totaloutstanding As Double
                Dim j As Integer
                totaloutstanding = 0
                otempresultSet = objStrManip.FnXMLToDS(btnHidden.Value, "")
                resultSet = otempresultSet
                otempdt = otempresultSet.Tables(0)
                ' Sums OSAMT over the Table1 rows bound to the detail grid; for example, 100.5 and
                ' 200 put 300.5 into both total boxes.
                For j = 0 To gridclaimdet.Items.Count - 1
                    totaloutstanding = totaloutstanding + Convert.ToDouble(otempresultSet.Tables("Table1").Rows(j)("OSAMT"))
                Next

                TXTClaimAmt.Text = totaloutstanding
                TTNTotAmt.Text = totaloutstanding

            End If

            ' A regular fetch then runs whatever the claim-process status was, and its status is
            ' returned.
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strValues(0)
            Call FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FuncGetXMLString(ByVal strXMLString As String)

        Try

            Dim stXmlTagRslt As String
            Dim stXmlTag As String

            ' The start of the slice is the first "<GRID>". Its length is the position of
            ' "</GRID>" minus the length of the text through "<datagrid_claim>" minus 2. With
            ' positions 1, 17 and 50 this gives Mid(s,17,32), which covers characters 17 to 48.
            stXmlTagRslt = Mid(strXMLString, 1, _
            (InStr(strXMLString, "<datagrid_claim>") + 15))
            stXmlTag = Mid(strXMLString, _
            InStr(strXMLString, "<GRID>"), _
            InStr(strXMLString, "</GRID>") - Len(stXmlTagRslt) - 2)

            strXMLHeader1 = stXmlTag

        Catch ex As Exception
            Throw

        End Try

    End Function
    Public Function FnGetUnauthorised() As String
        Dim strValues() As String  ' Returns the Event String which oms return 
        Dim dtsResult, dtsSrtd As Data.DataSet
        Try

            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            strValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetUnauthorised = strValues(0)
            ' Only the GRID slice saved in strXMLHeader1 is parsed into dsclaim; its XML goes to
            ' btnHidden and it is bound whole to the detail grid.
            FuncGetXMLString(strValues(1))
            dsclaim = objTdll.FnXMLToDS(strXMLHeader1, "")

            dtsResult = dsclaim.Copy
            btnHidden.Value = dtsResult.GetXml
            gridclaimdet.DataSource = dtsResult
            gridclaimdet.DataBind()
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Function FnGetHistoryValues() As String
        Dim strValues() As String  ' Returns the Event String which oms return 
        Try
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The request is the same as in FnGetDraftValues, so any difference between the two
            ' comes from values already in dsFlds.
            strValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strValues(0)
            Call FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnGetDraftValues() As String
        Dim strValues() As String  ' Returns the Event String which oms return 
        Try
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strValues(0)
            Call FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnDeleteValues() As String
        Dim strValues() As String  ' Returns the Event String which oms return 
        Try
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnDeleteFrmDB follows the same request and reply steps as the fetch methods.
            strValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strValues(0)
            Call FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
