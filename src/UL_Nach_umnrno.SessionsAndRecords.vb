' Keeps one screen's state across requests in the query string, hidden fields, ViewState and
' Session, and exchanges its field dataset with a backend service. FnInitScrSessions rebuilds a
' four-part "|" value in HdnPageQryStrVal. FnGetItAction uses part 2 of that value as a prefix for
' Session keys and restores the stored record through ProcRetKeyFldValFrmSes. Task-group rows
' become client script calls that are registered at startup, and dropdowns are refilled from a
' list service. The save and fetch functions share one sequence: copy the controls into dsFlds,
' stamp evDateTime, serialize and send, parse the reply back into dsFlds, then call
' FnExecuteTask(False).
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services
Imports DB = System.DBNull
Imports System.Xml
Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

#End Region

#Region " Global Declarations Section "

#End Region
#Region " Local Declaration "



    ''' <summary>
    ''' Each of the four parts (MID, SCR, MPT, ACR) comes from the query string when it is
    ''' non-empty. Otherwise it comes from the same position (1 to 4) of the previous hidden value,
    ''' read through FnRetPageHdnVal. A request that carries only SCR therefore keeps the old parts
    ''' 1, 3 and 4 and replaces part 2.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim HdnPageQry As String
            ' The old value must be copied first, because the hidden field is overwritten piece by
            ' piece below. Reading it afterwards would return the half-rebuilt string.
            HdnPageQry = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(HdnPageQry, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(HdnPageQry, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(HdnPageQry, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' The fourth part gets no trailing separator, unlike the first three.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(HdnPageQry, 4)
            End If
            ' HdnStrTag changes only when the fourth part is non-empty. Otherwise it keeps its
            ' earlier value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Checked is read late-bound, so any control exposing it works. "Y" means checked and "N"
    ''' anything else.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact value "Y" checks the control. Every other value, including empty or Nothing,
    ''' unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The type name is trimmed and compared case-insensitively. DBNull becomes "" for "String" and
    ''' 0 for the four numeric names, and the result is always returned as a trimmed string, so 0
    ''' comes back as "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) ' As calues to Database null and Blank in Session
        Try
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
            ' CRLF pairs are removed before lone CR and LF, and nothing replaces them, so "a" CRLF
            ' "b" becomes "ab" rather than "a b".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        Try
            ' With no CHILD parameter, or with "NO", the flag becomes False, and with "YES" it
            ' becomes True. Any other value leaves IsChildPage as it was, and that value is still
            ' copied into ViewState.
            If Request.QueryString("CHILD") Is Nothing Then
                'Coming From the Summary Page
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                'Coming Indirect Request
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                'Return in Direct Request
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Restoration runs only when both Session entries exist for this screen id (part 2 of the
    ''' hidden value). The stored parent toolbar action is written to evOprtnTag before the CALLED
    ''' string is parsed.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            Dim StrCALLED As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    StrCALLED = Session(StrScrId & "CALLED")
                    ProcRetKeyFldValFrmSes(StrCALLED)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds one FnTaskGroupsProp call per TBLOMTASK row, with the flags lowercased and the calls
    ''' joined by CRLF. A row with CTLID "TxtA", ENABLE "N" and VISIBLE "Y" yields
    ''' "FnTaskGroupsProp('TxtA','n','y',...)". With no usable rows the result is Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As System.Data.DataSet) As String
        Try
            Dim OMDetCtr As Integer
            Dim StrRetCtlPropScript As String
            Dim StrCtlID As String
            Dim StrENABLE As String
            Dim StrVISIBLE As String
            Dim StrREADONLY As String
            Dim StrROWHIDE As String
            Dim StrCLEARCTL As String
            Dim StrFOCUSTOCTRL As String
            With dsFlds
                For OMDetCtr = 0 To .Tables("TBLOMTASK").Rows.Count - 1
                    With .Tables("TBLOMTASK").Rows(OMDetCtr)
                        StrCtlID = ""
                        StrCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                        StrENABLE = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                        StrVISIBLE = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                        StrREADONLY = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                        StrROWHIDE = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                        StrCLEARCTL = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                        StrFOCUSTOCTRL = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                        ' Rows with an empty CTLID contribute nothing, not even their FOCUSTOCTRL.
                        ' Among the other rows, the last non-empty FOCUSTOCTRL is the one left in
                        ' ViewState.
                        If StrCtlID <> "" Then
                            StrRetCtlPropScript = StrRetCtlPropScript & "FnTaskGroupsProp('" & StrCtlID & "','" & StrENABLE & "','" & StrVISIBLE & "','" & StrREADONLY & "','" & StrROWHIDE & "','" & StrCLEARCTL & "')" & vbCrLf
                            If StrFOCUSTOCTRL <> "" Then
                                ViewState("FocusToCtrl") = StrFOCUSTOCTRL
                            End If
                        End If
                    End With
                Next
                Return StrRetCtlPropScript
            End With
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches store the script in ViewState the same way. They differ only in the flag
    ''' passed to ProcRegStartOMTask, which is True when an "OMTask" startup script is already
    ''' registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As System.Data.DataSet)
        Try
            Dim StrCtlsScript As String
            StrCtlsScript = FnOMTaskGroupsProp(dsFlds)
            ' A Nothing script compares equal to "" in VB, so an empty task table skips
            ' registration and focus.
            If StrCtlsScript <> "" Then
                If Not Page.IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrCtlsScript
                    ProcRegStartOMTask(StrCtlsScript, False)
                Else
                    ViewState("OMTaskGroup") = StrCtlsScript
                    ProcRegStartOMTask(StrCtlsScript, True)
                End If
                ' FocusToCtrl is never cleared here, so a value kept in ViewState from an earlier
                ' postback still sets focus.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The XPath selects the Table element under DETAIL whose PageCtlName equals StrName, then
    ''' overwrites the first PageCtlCaption beside it. The xmlDoc is changed in place. ResValue is
    ''' returned only when a caption node was actually updated; otherwise the caller's caption is
    ''' returned.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim nodeList As System.Xml.XmlNodeList
            Dim NodeFound As Boolean = False
            Dim node As System.Xml.XmlNode
            ' An empty ResValue equals Nothing in VB string comparison, so a blank resource text
            ' skips the lookup and keeps strCaptn.
            If ResValue <> Nothing Then
                Dim nodestr As String = "DETAIL/Table[PageCtlName=" & "'" & StrName & "'" & "]" & "/" & "PageCtlName"
                node = xmlDoc.SelectSingleNode(nodestr)

                If Not IsNothing(node) Then
                    nodeList = node.ParentNode.SelectNodes("PageCtlCaption")

                    If nodeList.Count > 0 Then
                        nodeList.Item(0).InnerText = ResValue
                        NodeFound = True
                    End If
                End If
            End If
            If NodeFound = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs. "A|1,B|2" sets Session("A") = "1"
    ''' and Session("B") = "2". Empty entries, such as one left by a trailing comma, are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim i As Integer
            Dim OutSessionValue() As String
            Dim TmpSplit() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                OutSessionValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To OutSessionValue.Length - 1
                    If OutSessionValue(i) <> "" Then
                        Dim TmpSplit1(2) As String
                        ' An entry without "|" has no value and is skipped. Text after a second
                        ' "|" is dropped.
                        TmpSplit1 = FnSplit(OutSessionValue(i), "|")
                        ' An entry with an empty key, such as "|5", is ignored.
                        If TmpSplit1(0) <> "" AndAlso TmpSplit1.Length > 1 Then
                            Session(TmpSplit1(0)) = TmpSplit1(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the VB Split, so an empty input yields one empty element rather than an empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            FnSplit = Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only CBOPurpose has a task: it is refilled from the "UMNR" list. Any other control id does
    ''' nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "UMNR")
            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Moves a pending "#"-separated toolbar change between HdnDynTlBrChange and ViewState. On a
    ''' normal pass, a change whose first field differs from ToolTxt is parked in ViewState and the
    ''' hidden field is cleared. On an error pass, a parked change whose first field equals ToolTxt
    ''' goes back to the hidden field. With "E#..." pending and ToolTxt "N", the change is parked.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try

            Dim ScrTlBrButton As String
            Dim ScrTlBrStat As String
            Dim DBModeStatus As String
            Dim RowNo As Integer
            Dim Splitter() As String
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    Splitter = Split(HdnDynTlBrChange.Value, "#")
                    If Splitter(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A value never parked is Nothing, which equals "" here, so the split is skipped.
                If ViewState("DynTlBar") <> "" Then
                    Splitter = Split(ViewState("DynTlBar"), "#")
                    If Splitter(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stamps evDateTime, serializes dsFlds and asks for the list named by strPurpose. The items
    ''' are then rebuilt after a "&lt;Select&gt;" placeholder whose value is "". A two-column table
    ''' gives text from column 0 and value from column 1. A one-column table uses column 0 for both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)

        Try

            Dim ds As System.Data.DataSet
            Dim ArrRowCnt As Integer
            Dim RowCtr As Integer
            Dim Selvalue As String = "<Select>"
            Dim SelText As String = ""

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            Dim objTbl As System.Data.DataTable
            ' The old selection must be read before Items.Clear. SelText receives the item's
            ' value, not its text, and the reselection uses it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                Selvalue = ctrlName.SelectedItem.Text
                SelText = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            ' With no table returned, the list holds only the placeholder.
            If ds.Tables.Count > 0 Then
                objTbl = ds.Tables(0)
                If objTbl.Rows.Count > 0 Then
                    ArrRowCnt = objTbl.Rows.Count - 1
                    For RowCtr = 0 To ArrRowCnt
                        If objTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(objTbl.Rows(RowCtr).Item(0), objTbl.Rows(RowCtr).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(objTbl.Rows(RowCtr).Item(0), objTbl.Rows(RowCtr).Item(0)))
                        End If
                    Next
                End If
                objTbl = Nothing
            End If
            ' Reselects by the old value. On first fill SelText stays "" and the "<Select>"
            ' placeholder is picked. A previous value missing from the refreshed list makes
            ' FindByValue return Nothing, and nothing is selected again.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(SelText, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(SelText, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the XML into a DataSet and sets every column of the first table to Element mapping.
    ''' GetXml then writes attribute-based values such as A="1" as child elements like
    ''' &lt;A&gt;1&lt;/A&gt;. Blank or whitespace-only input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim ds1 As New System.Data.DataSet
                ds1 = objTdll.FnXMLToDS(HdnCtlXml, "")
                Dim dc1 As System.Data.DataColumn
                For Each dc1 In ds1.Tables(0).Columns
                    dc1.ColumnMapping = System.Data.MappingType.Element
                Next
                HdnCtlXml = ds1.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Generated Code "

    ''' <summary>
    ''' KeyWords is split on StrSeperator. Field 2 is the toolbar action, field 3 a CBOPurpose value
    ''' and field 4 the file path. Fields 0 and 1 and any field past 4 are not used here. The
    ''' controls are set before the toolbar action runs.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim ListVal() As String
            Dim i As Integer
            ListVal = Split(KeyWords, StrSeperator)
            ' With fewer than four fields the loop body never runs, so neither control changes.
            For i = 3 To ListVal.Length - 1
                Select Case i
                    Case 3
                        ' Field 3 is selected only when CBOPurpose already holds it; otherwise
                        ' FindByValue returns Nothing and the list is left as it is.
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(ListVal(3).ToString)
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = ListVal(4).ToString
                End Select
            Next
            Dim ToolAction As String
            ' "C" is shown as "C" but runs toolbar action "M", and an empty action becomes "Z".
            ' With fewer than three fields ToolTxt is set to "Z" and no toolbar action runs.
            If ListVal.Length > 2 Then
                ToolAction = ListVal(2)
                Select Case ToolAction
                    Case "C"
                        ToolTxt.Value = ListVal(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ListVal(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the first character of the operation tag for the parent page. The tag comes from
    ''' ViewState OprtnTagTemp when that is set, otherwise from evOprtnTag. "G" is mapped to "N", so
    ''' "GX" stores "N" and "E1" stores "E".
    ''' </summary>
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
    ''' <summary>
    ''' Reverses FnAsgnSessionVar: ToolTxt comes from ParentPgAction unless the screen type is "V".
    ''' The value goes into evOprtnTag and is then copied into the dataset.
    ''' </summary>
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
    ''' <summary>
    ''' RetVal(0) is the return value and RetVal(1) the XML reply parsed back into ColnEntVar and
    ''' dsFlds. A reply with fewer than two elements raises an index error, which is rethrown.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RetVal() As String
            RetVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = RetVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Identical to the save path except that it calls FnFetchFrmDB. The three functions below have
    ''' the same body, so the kind of fetch depends only on what dsFlds holds after
    ''' FnAssignToDataset.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RetVal() As String
            RetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = RetVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same fetch sequence as FnRetValues, returning RetVal(0).
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RetVal() As String
            RetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = RetVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same fetch sequence as FnRetValues. The reply replaces the dataset before FnExecuteTask
    ''' runs.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RetVal() As String
            RetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = RetVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Same fetch sequence as FnRetValues, returning RetVal(0) after the reply is parsed into
    ''' dsFlds.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim RetVal() As String
            RetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = RetVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

#End Region

End Class
