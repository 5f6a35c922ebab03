' Helpers for an ASP.NET page class that carry screen context across requests, turn configuration
' rows into client-side script calls, and run the save, fetch and delete round trips. The
' query-string keys MID, SCR, MPT and ACR are kept in the hidden field HdnPageQryStrVal as one
' pipe-joined string. The position-2 value of that string prefixes the Session keys read in
' FnGetItAction. The operation tag passes between pages through Session("ParentPgAction"), which
' FnAsgnSessionVar writes and FnRetSessionVar reads. Each data call copies the controls into the
' dataset, stamps evDateTime, sends XML to objOMan, feeds the reply back through objXmlMsg and
' then calls FnExecuteTask(False).
Imports System.Data
Imports System.Web
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.Collections
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW
Imports System.Web.HttpContext

Partial Public Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page

    '-------------------------------------------        Generic Scripts        --------------------------------------------
    Private Function FnInitScrSessions()
        ' The old hidden value is captured first because the field is overwritten below, and each
        ' fallback must read the previous request's string rather than the one being built.
        Dim StrPgVal As String
        Try
            StrPgVal = HdnPageQryStrVal.Value
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPgVal, 1) & "|"
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPgVal, 2) & "|"
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPgVal, 3) & "|"
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
                ''''''''''''''''''''''''''''''''''''''''''''''''''''
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPgVal, 4)
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works. The result is "Y" when
    ''' checked and "N" otherwise, the same flag values that FnSetBlnValue reads back.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then Return "Y" Else Return "N"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact value "Y" checks the control; anything else, including "" or Nothing,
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
    ''' The type name is matched after trimming and ignoring case. A DBNull becomes "" for String
    ''' and 0 for the four numeric names; a DBNull under any other type name is left as it is. The
    ''' value is then converted to text with CR and LF removed and outer spaces trimmed. Example:
    ''' "ab" &amp; vbCrLf &amp; " c " becomes "ab c", and a null Int32 becomes "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A CHILD value other than YES or NO leaves IsChildPage unchanged, and that value is still
    ''' written to ViewState so it persists across postbacks.
    ''' </summary>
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
    ''' <summary>
    ''' Both session entries must exist before anything happens: the parent toolbar action becomes
    ''' evOprtnTag, and the CALLED value is then split into key fields and a toolbar state by
    ''' ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then

                    FnChangeColValues("evOprtnTag", CStr(Session(StrScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(StrScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Emits one FnTaskGroupsProp(...) script line per TBLOMTASK row with a non-empty CTLID,
    ''' lowercasing every flag except the control id. Example: a row with CTLID TXTA, ENABLE Y,
    ''' VISIBLE N, CLEARCTL Y gives FnTaskGroupsProp('TXTA','y','n','','','y').
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim drFlds As DataRow
            Dim StrCtlId As String
            Dim StrOMAction As String
            Dim strReadOnly As String
            Dim strVisible As String
            Dim strClear As String
            Dim strFocus As String
            Dim StrResult As String
            Dim CtlIdCnt As Integer
            Dim i As Integer
            CtlIdCnt = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For i = 0 To CtlIdCnt
                drFlds = dsFlds.Tables("TBLOMTASK").Rows(i)
                StrCtlId = ""
                StrCtlId = Trim(FnChkDBNull(drFlds("CTLID"), "String"))
                StrOMAction = LCase(Trim(FnChkDBNull(drFlds("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(drFlds("VISIBLE"), "String")))
                strReadOnly = LCase(Trim(FnChkDBNull(drFlds("READONLY"), "String")))
                Dim strRowHide As String
                strRowHide = LCase(Trim(FnChkDBNull(drFlds("ROWHIDE"), "String")))
                strClear = LCase(Trim(FnChkDBNull(drFlds("CLEARCTL"), "String")))
                strFocus = Trim(FnChkDBNull(drFlds("FOCUSTOCTRL"), "String"))
                If StrCtlId <> "" Then
                    StrResult &= "FnTaskGroupsProp('" & StrCtlId & "','" & StrOMAction & "','" & strVisible & "','" & strReadOnly & "','" & strRowHide & "','" & strClear & "')" & vbCrLf
                    ' When several rows name a focus control, the last one wins. A row with an
                    ' empty CTLID contributes neither script nor focus.
                    If strFocus <> "" Then ViewState("FocusToCtrl") = strFocus

                End If
                drFlds = Nothing
            Next
            ' StrResult is never initialised, so with no qualifying rows this returns Nothing,
            ' which the caller treats as "".
            Return StrResult
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches store the script in ViewState; only the flag passed to ProcRegStartOMTask
    ''' differs, and it is True when a startup script with key OMTask is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTask As String
            StrOMTask = FnOMTaskGroupsProp(dsFlds)
            If StrOMTask <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, True)
                End If
                ' FocusToCtrl may come from an earlier request's ViewState, because
                ' FnOMTaskGroupsProp sets it but nothing here clears it.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue, changing xmlDoc in place. ResValue is returned only when that
    ''' write happened; otherwise strCaptn is returned. An empty ResValue equals Nothing in VB, so
    ''' it skips the lookup.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim StrXpath As String
            Dim xmlSetNodeList As XmlNodeList
            Dim xmlSetNode As XmlNode
            Dim blnCaptn As Boolean = False
            If ResValue <> Nothing Then
                StrXpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlSetNode = xmlDoc.SelectSingleNode(StrXpath)
                If Not IsNothing(xmlSetNode) Then
                    xmlSetNodeList = xmlSetNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlSetNodeList.Count > 0 Then
                        xmlSetNodeList.Item(0).InnerText = ResValue
                        blnCaptn = True
                    End If
                End If
            End If
            If blnCaptn = True Then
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
                Dim StrSepVal() As String
                Dim StrAspKeyVal() As String
                Dim IntCnt As Integer
                Dim IntLpCnt As Integer
                ' evOMSessionValue is a comma-separated list of entries; empty entries, such as
                ' one from a trailing comma, are skipped.
                StrSepVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                IntLpCnt = StrSepVal.Length - 1
                For IntCnt = 0 To IntLpCnt
                    If StrSepVal(IntCnt) <> "" Then
                        ReDim StrAspKeyVal(2)
                        ' Entries have the form key|value, e.g. "A|1,B|2" sets Session("A") = "1"
                        ' and Session("B") = "2". An entry without "|" is skipped, and only the
                        ' text between the first and second "|" is stored.
                        StrAspKeyVal = FnSplit(StrSepVal(IntCnt), "|")
                        ' An entry with an empty key, such as "|5", is skipped, so no Session item
                        ' with an empty name is written.
                        If StrAspKeyVal(0) <> "" AndAlso StrAspKeyVal.Length > 1 Then Session.Item(StrAspKeyVal(0)) = StrAspKeyVal(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrVal() As String = Split(Value, Splitter)
            Return StrVal
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' HdnDynTlBrChange holds a '#'-separated value whose first part is compared with the current
    ''' toolbar action in ToolTxt. In a normal call, a value whose first part differs is moved into
    ''' ViewState("DynTlBar") and the field is cleared. In an error-message call, it is moved back
    ''' once ToolTxt matches again. Example: "E#x" with ToolTxt "S" is moved aside, and it is
    ''' restored when ToolTxt is "E".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strafterArr() As String
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    strafterArr = Split(HdnDynTlBrChange.Value, "#")
                    If strafterArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    strafterArr = Split(ViewState("DynTlBar"), "#")
                    If strafterArr(0) = ToolTxt.Value Then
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
    ''' Loads the XML into a DataSet and sets every column of the first table to element mapping, so
    ''' GetXml writes those values as child elements rather than attributes. Tables(0).DataSet is
    ''' the same DataSet, so every table is serialised, but only the first table's columns are
    ''' remapped. Blank or whitespace-only input returns "".
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim objDsRes As DataSet
                objDsRes = New DataSet()
                objDsRes = objTdll.FnXMLToDS(HdnCtlXml)
                Dim aDataColumn As DataColumn
                For Each aDataColumn In objDsRes.Tables(0).Columns
                    aDataColumn.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = objDsRes.Tables(0).DataSet.GetXml()
            Else

                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Performs the same conversion as FnChangeAttrib, with identical input handling and output.
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim objDsRes As DataSet
                objDsRes = New DataSet()
                objDsRes = objTdll.FnXMLToDS(HdnCtlXml)
                Dim aDataColumn As DataColumn
                For Each aDataColumn In objDsRes.Tables(0).Columns
                    aDataColumn.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = objDsRes.Tables(0).DataSet.GetXml()
            Else

                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' KeyWords is split on StrSeperator. Part 3, if present, fills TXTAcctID, and part 2 gives the
    ''' main page's active record action. Example: parts x, y, C, 1001 set TXTAcctID to 1001 and
    ''' ToolTxt to "C", but run FnToolbarActions with "M". An empty part 2 maps to "Z". With fewer
    ''' than three parts, ToolTxt becomes "Z" and no toolbar action runs.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrDelimArray() As String = Split(KeyWords, StrSeperator)
            Dim intTemp As Integer = StrDelimArray.Length - 1
            Dim IntCnt As Integer
            For IntCnt = 3 To intTemp
                Select Case IntCnt
                    Case 3
                        CType(TXTAcctID, TextBox).Text = StrDelimArray(3).ToString
                End Select
            Next
            'Main Page Active Record
            If StrDelimArray.Length > 2 Then
                Select Case StrDelimArray(2)
                    Case "C"
                        ToolTxt.Value = StrDelimArray(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrDelimArray(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    'Navigates the data of the screen
    Public Function FnAsgnSessionVar()
        Try
            ' The first character of a pending OprtnTagTemp takes precedence over the evOprtnTag
            ' column, and a leading "G" is stored as "N", so a child page never receives "G".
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
            ' Screens of type "V" always take "V", ignoring the stored parent action. The chosen
            ' value is written into evOprtnTag before FnAssignToDataset so that the dataset
            ' carries it.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CStr(Session("ParentPgAction"))
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    'Save The Data
    Public Function FnSaveValues()
        Try
            Dim strBrMsg() As String
            ' Controls are copied into the dataset before the timestamp so that the request
            ' reflects the current screen values. The reply array's element 1 goes back through
            ' FuncGetXMLString with ColnEntVar and dsFlds, and element 0 is returned.
            ' FnExecuteTask(False) runs only after the reply has been applied.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strBrMsg = objOMan.FnSetToDB(CStr(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds,
                                            StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strBrMsg(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    'Retrieve The Data
    Public Function FnRetValues() As String
        Try
            Dim strBrMsg() As String
            ' The same sequence as FnSaveValues, except that objOMan.FnFetchFrmDB is called
            ' instead of FnSetToDB.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strBrMsg = objOMan.FnFetchFrmDB(CStr(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds,
                                                                           StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strBrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'Retrieve The Data
    Public Function FnGetUnauthorised() As String
        Try
            Dim strBrMsg() As String
            ' The body is identical to FnRetValues, so what comes back depends only on the values
            ' already held in dsFlds and ColnEntVar.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strBrMsg = objOMan.FnFetchFrmDB(CStr(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds,
                                                                           StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strBrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'Retrieve The Data
    Public Function FnGetHistoryValues() As String
        Try
            Dim strBrMsg() As String
            ' The body is identical to FnRetValues; the request differs only through the current
            ' dataset and column values.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strBrMsg = objOMan.FnFetchFrmDB(CStr(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds,
                                                                           StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strBrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetDraftValues() As String
        Try
            Dim strBrMsg() As String
            ' The body is identical to FnRetValues; the request differs only through the current
            ' dataset and column values.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strBrMsg = objOMan.FnFetchFrmDB(CStr(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds,
                                                                                StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strBrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'Delete The Data
    Public Function FnDeleteValues() As String
        Try
            Dim strBrMsg() As String
            ' The same sequence as FnSaveValues, except that objOMan.FnDeleteFrmDB is called;
            ' element 0 of its reply is returned after FnExecuteTask(False).
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strBrMsg = objOMan.FnDeleteFrmDB(CStr(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strBrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strBrMsg(0)
            FnExecuteTask(False)


        Catch
            Throw
        End Try
    End Function
End Class
