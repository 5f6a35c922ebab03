' Keeps the screen's identity and state across postbacks and moves its data to and from the back
' end through objOMan. FnInitScrSessions rebuilds HdnPageQryStrVal as four pipe-separated parts
' (MID, SCR, MPT, ACR). Later steps such as FnGetItAction use the screen code in part 2 as a
' prefix for their Session keys, so FnInitScrSessions must run first. The other helpers convert
' check boxes to Y/N, clean database nulls, turn task-group rows into client script, and reload
' the purpose drop-down. Every save or fetch follows the same order: copy controls into the
' dataset, stamp evDateTime, serialise, call objOMan, load the reply back into ColnEntVar and
' dsFlds, then run FnExecuteTask.
Imports WELNONO.OM_CustInfo

Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page
    'TO GET FIELD PROPERTIES  START

    'TO GET FIELD PROPERTIES  END

    Private Function FnInitScrSessions() As Object
        ' Each part uses its query-string value when one is present; otherwise it reuses the same
        ' part from the previous hidden value, so a postback without a query string keeps the
        ' screen's identity. For example, ?MID=5&SCR=AB on a first visit gives "5|AB||".
        Try
            ' The old value is copied before HdnPageQryStrVal is overwritten, so every fallback
            ' reads the previous value and never the half-built new one.
            Dim StrQryStrVal As String
            StrQryStrVal = HdnPageQryStrVal.Value

            If (Not Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString.Item("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrQryStrVal, 1) & "|"
            End If

            If (Not Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString.Item("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrQryStrVal, 2) & "|"
            End If

            If (Not Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrQryStrVal, 3) & "|"
            End If

            If (Not Request.QueryString("ACR") = "") Then
                ' No pipe follows the fourth part, so the result holds three separators.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString.Item("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrQryStrVal, 4)
            End If
            ' HdnStrTag changes only when part 4 is non-empty; an empty ACR leaves its earlier
            ' value in place.
            If (Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try

    End Function

    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Ctrl is late bound, so any object with a Checked property works; any other object
            ' raises an error at run time, which is rethrown.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String) As Object
        Try
            ' Only an exact "Y" checks the control; "y", "", Nothing or any other text unchecks
            ' it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) As Object

        Try
            ' The type name is trimmed and compared without regard to case, so " string " matches.
            ' A DBNull with any other type name, such as "Date", is not replaced before the
            ' Replace calls.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            ' Line breaks are removed for every type, and Trim returns a string, so a DBNull with
            ' "Int32" comes back as "0".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)

        Catch
            Throw
        End Try

    End Function

    Private Function FnVerifyChildPage() As Object
        Try


            ' A missing CHILD parameter means the page is not a child page; "YES" and "NO" set the
            ' flag, and any other value leaves IsChildPage as it was.
            If (Request.QueryString("CHILD") Is Nothing) Then
                IsChildPage = False
            Else

                If (Request.QueryString("CHILD") = "YES") Then
                    IsChildPage = True
                ElseIf (Request.QueryString("CHILD") = "NO") Then
                    IsChildPage = False
                End If

            End If

            Me.ViewState.Item("IsChildPage") = IsChildPage

        Catch
            Throw
        End Try

    End Function

    Private Function FnGetItAction() As Object
        Try
            Dim StrScrCode As String
            ' Both Session entries must exist, keyed by the screen code plus a suffix. When they
            ' do, the parent toolbar action becomes evOprtnTag and the CALLED string is spread
            ' onto the controls.
            StrScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrCode & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrCode & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrCode & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrCode & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim Cnt As Integer
            Dim dRowFlds As DataRow
            Dim strTaskGroup As String
            Dim strCtlID, strEnable As String
            Dim StrVisible, StrReadOnly, StrClearCtrl As String
            Dim StrRowStat As String
            Dim StrRowHide As String
            Dim FocusToCtrl As String
            ' Each TBLOMTASK row with a non-blank CTLID adds one FnTaskGroupsProp(...) script
            ' call, ending with vbCrLf. The flag columns are lower-cased, while CTLID and
            ' FOCUSTOCTRL keep their case.
            For Cnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dRowFlds = dsFlds.Tables("TBLOMTASK").Rows(Cnt)
                StrClearCtrl = ""
                strCtlID = Trim(FnChkDBNull(dRowFlds("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(dRowFlds("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(dRowFlds("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(dRowFlds("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(dRowFlds("ROWHIDE"), "String")))
                ' The CLEARCTL column supplies the sixth script argument.
                StrRowStat = LCase(Trim(FnChkDBNull(dRowFlds("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(dRowFlds("FOCUSTOCTRL"), "String"))
                If Not strCtlID = "" Then
                    strTaskGroup = strTaskGroup & "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrRowStat & "')" & vbCrLf
                    ' Each kept row with a FOCUSTOCTRL value overwrites the ViewState entry, so
                    ' the last such row wins.
                    If Not FocusToCtrl = "" Then
                        Me.ViewState.Item("FocusToCtrl") = FocusToCtrl
                    End If
                End If
                dRowFlds = Nothing
            Next

            ' When no row qualifies, strTaskGroup is Nothing, which compares equal to "" in VB, so
            ' the caller registers no script.
            Return strTaskGroup
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet) As Object
        Try

            Dim StrOMTaskGroups As String
            StrOMTaskGroups = FnOMTaskGroupsProp(dsFlds)
            If StrOMTaskGroups <> "" Then
                ' Both branches store the script in ViewState; the second argument of
                ' ProcRegStartOMTask tells it whether an "OMTask" startup script is already
                ' registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState.Item("OMTaskGroup") = StrOMTaskGroups
                    ProcRegStartOMTask(StrOMTaskGroups, False)
                Else
                    Me.ViewState.Item("OMTaskGroup") = StrOMTaskGroups
                    ProcRegStartOMTask(StrOMTaskGroups, True)
                End If
                ' ViewState persists across postbacks, so a focus target stored by an earlier
                ' request still applies when this dataset names none.
                If Not Me.ViewState.Item("FocusToCtrl") = Nothing Then
                    SetFocus(CStr(Me.ViewState.Item("FocusToCtrl")))
                End If
            End If

        Catch
            Throw
        End Try

    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strXpath As String
            Dim PageNodeList As System.Xml.XmlNodeList
            Dim PageNode As System.Xml.XmlNode
            Dim blnFlag As Boolean = False
            ' ResValue of Nothing or "" leaves xmlDoc unchanged and returns strCaptn. Otherwise
            ' the first DETAIL/Table whose PageCtlName equals StrName has its first PageCtlCaption
            ' rewritten in place. For example, StrName "TXTName" with ResValue "Name" sets that
            ' caption to "Name" and returns "Name".
            If Not ResValue = Nothing Then
                strXpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                PageNode = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(PageNode) Then
                    PageNodeList = PageNode.ParentNode.SelectNodes("PageCtlCaption")
                    If PageNodeList.Count > 0 Then
                        PageNodeList.Item(0).InnerText = ResValue
                        blnFlag = True
                    End If
                End If
            End If
            If blnFlag = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM() As Object
        Try
            Dim AcKeys() As String
            Dim KeyIntrCnt As Integer
            Dim spltValue() As String
            Dim Cnt As Integer
            ' evOMSessionValue holds comma-separated key|value pairs. Each pair with a non-empty
            ' key and at least one pipe becomes a Session entry. For example, "A|1,B|,|3,C" sets A
            ' to "1" and B to "", and skips "|3" and "C". Text after a second pipe is ignored.
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                spltValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For Cnt = 0 To spltValue.Length - 1
                    If Not spltValue(Cnt) = "" Then
                        ReDim AcKeys(2)
                        AcKeys = FnSplit(spltValue(Cnt), "|")
                        If Not AcKeys(0) = "" AndAlso AcKeys.Length > 1 Then
                            Session.Item(AcKeys(0)) = AcKeys(1)
                        End If
                    End If
                Next
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Wraps the VB Split function; an empty Value yields a one-element array holding "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrSplitString As String()
            Dim StrSplit As String
            StrSplit = Splitter
            StrSplitString = Split(Value, StrSplit)
            Return StrSplitString
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String) As Object
        Try
            ' CBOPurpose is the only control with a specific task: its list is reloaded for the
            ' purpose "Collection".
            Select Case CtlID
                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "Collection")
            End Select
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' HdnDynTlBrChange holds "#"-separated fields with the toolbar action first. On a normal call,
    ''' a pending change whose action differs from ToolTxt is parked in ViewState and the hidden
    ''' field is cleared. On the error path, a parked change whose action equals ToolTxt is put back
    ''' into the hidden field and the ViewState entry is cleared.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False) As Object
        Try
            Dim arrFields() As String
            If IsFrmErrMsg = False Then
                If Not HdnDynTlBrChange.Value = "" Then
                    arrFields = Split(HdnDynTlBrChange.Value, "#")
                    If Not arrFields(0) = ToolTxt.Value Then
                        Me.ViewState.Item("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If

                End If
            Else
                ' A missing ViewState entry compares equal to "", so the error path does nothing
                ' when no change is parked.
                If Me.ViewState.Item("DynTlBar") <> "" Then
                    arrFields = Split(Me.ViewState.Item("DynTlBar"), "#")
                    If arrFields(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState.Item("DynTlBar")
                        Me.ViewState.Item("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try

    End Function


    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String) As Object

        Try


            Dim dstemp As DataSet
            Dim Cnt As Integer
            Dim intRows As Integer
            Dim dbValue As String = "<Select>"
            Dim strValue As String = ""

            Dim dtbTmpList As DataTable

            ' evDateTime is stamped before the dataset is serialised, so the list request carries
            ' the current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            dstemp = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is read before Clear, so it can be selected again if its value
            ' is still in the new list.
            If Not IsNothing(ctrlName.SelectedItem) Then
                dbValue = ctrlName.SelectedItem.Text
                strValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' "<Select>" with value "" is always the first item.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dstemp.Tables.Count > 0 Then
                dtbTmpList = dstemp.Tables(0)

                If dtbTmpList.Rows.Count > 0 Then
                    intRows = dtbTmpList.Rows.Count - 1
                    For Cnt = 0 To intRows
                        ' With two or more columns, the first column gives the text and the second
                        ' the value; with a single column, it supplies both.
                        If dtbTmpList.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtbTmpList.Rows(Cnt)(0), dtbTmpList.Rows(Cnt)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtbTmpList.Rows(Cnt)(0), dtbTmpList.Rows(Cnt)(0)))
                        End If
                    Next
                End If
                dtbTmpList = Nothing
            End If
            ' The old item is found again by value. If it is gone, no item is marked selected, so
            ' the list shows its first item, "<Select>".
            If Not ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String")) Is Nothing Then
                ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String")).Selected = True
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Every column of the first table is switched to element mapping, so attribute values appear
    ''' as child elements in the GetXml output of the whole dataset. Blank or all-space input
    ''' returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Try
            Dim ChngAttr As DataSet
            Dim elem As System.Data.DataColumn
            If Not Trim(HdnCtlXml) = "" Then
                ChngAttr = New DataSet
                ChngAttr = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each elem In ChngAttr.Tables(0).Columns
                    elem.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = ChngAttr.Tables(0).DataSet.GetXml()
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' KeyWords is split on StrSeperator: field 2 is the toolbar action, field 3 a purpose value
    ''' and field 4 a file path; fields 0 and 1 are not read here. For example, fields ("", "", "",
    ''' "P1") select purpose P1 and run toolbar action "Z".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String) As Object

        Try
            Dim StrValsSplit() As String
            StrValsSplit = Split(KeyWords, StrSeperator)
            Dim IntCnt As Integer
            Dim IntKeysCnt As Integer
            IntKeysCnt = StrValsSplit.Length - 1
            ' The loop runs only when there are at least four fields; fields after index 4 are
            ' ignored.
            For IntCnt = 3 To IntKeysCnt
                Select Case IntCnt
                    Case 3
                        ' An unknown purpose value leaves the current selection unchanged.
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(StrValsSplit(3).ToString)
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = StrValsSplit(4).ToString
                End Select
            Next
            If StrValsSplit.Length > 2 Then
                Select Case StrValsSplit(2)
                    ' Action "C" is shown as C in ToolTxt, but the toolbar is driven as "M".
                    Case "C"
                        ToolTxt.Value = StrValsSplit(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrValsSplit(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three fields, ToolTxt is set to "Z" but FnToolbarActions is not called.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnAsgnSessionVar() As Object
        Try
            ' A value in ViewState OprtnTagTemp takes priority over evOprtnTag. Its first
            ' character becomes ParentPgAction, with "G" mapped to "N". For example, "GX" stores
            ' "N" and "MX" stores "M".
            If Not Me.ViewState.Item("OprtnTagTemp") = Nothing Then
                If Left(Me.ViewState.Item("OprtnTagTemp"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(Me.ViewState.Item("OprtnTagTemp"), 1)
                End If
                Exit Function
            End If
            If Not Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                Session.Item("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
            Else
                Session.Item("ParentPgAction") = "N"
            End If

        Catch
            Throw
        End Try
    End Function
    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" forces the V action; any other type restores the ParentPgAction
            ' saved by FnAsgnSessionVar. The action is then written to evOprtnTag before
            ' FnAssignToDataset runs.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session.Item("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)

            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        Try

            Dim ArrRetVal(0) As String

            ' Controls are copied into the dataset first, so the serialised request holds the
            ' current screen values.
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            'Call SetToDb
            ArrRetVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The returned array needs at least two elements. Element 1 is the reply XML, loaded
            ' back into ColnEntVar and dsFlds; element 0 is the result returned to the caller.
            objXmlMsg.FuncGetXMLString(ArrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = ArrRetVal(0)
            ' FnExecuteTask runs after the reply has been loaded; any error it raises is rethrown
            ' to the caller.
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Follows the same sequence as FnSaveValues, but calls FnFetchFrmDB instead of FnSetToDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim ArrRetVal(0) As String
            Dim RowCount As Integer

            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            'Call FetchFromDb
            ArrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = ArrRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body is the same as FnRetValues, so any difference in what comes back depends on the
    ''' values already in ColnEntVar and dsFlds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim ArrRetVal(0) As String
            Dim RowCount As Integer

            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            'Call FetchFromDb
            ArrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = ArrRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The body is the same as FnRetValues; the request depends only on the values already in
    ''' ColnEntVar and dsFlds.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim ArrRetVal(0) As String
            Dim RowCount As Integer

            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            'Call FetchFromDb
            ArrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = ArrRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body is the same as FnRetValues, so the result depends on the values already in
    ''' ColnEntVar and dsFlds when it is called.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim ArrRetVal(0) As String
            Dim RowCount As Integer

            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            'Call FetchFromDb
            ArrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = ArrRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

End Class
