' Page-state and record-action helpers for this page. The hidden field HdnPageQryStrVal carries
' four pipe-joined segments that are rebuilt from the query string on each request, and the second
' segment prefixes the Session keys that are read when the page is opened from another page. OM
' task rows become client script calls that are kept in ViewState. A toolbar action code moves
' through Session, ViewState, ToolTxt and the evOprtnTag column. Every record action writes the
' form into dsFlds, stamps evDateTime, serializes the data, hands it to objOMan, parses the reply
' back into ColnEntVar and dsFlds, and then runs FnExecuteTask.
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web


Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page

#Region "   --Class/Procedure Level Variable Declaration--   "


#End Region

#Region "   --Pre-Defined Procedures--   "

    ''' <summary>
    ''' The old field value is read into CurrentPageIDVal first because the field is overwritten in
    ''' place. Any segment missing from the query string is taken from the old value's same position
    ''' (1 to 4). For example, MID=5, SCR=X, MPT=P and ACR=T give "5|X|P|T".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim CurrentPageIDVal As String = HdnPageQryStrVal.Value
            ' An absent query key returns Nothing, and VB string comparison treats Nothing as
            ' equal to "". A missing key therefore falls into the Else branch.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(CurrentPageIDVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(CurrentPageIDVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(CurrentPageIDVal, 3) & "|"
            End If
            ' The fourth segment gets no trailing pipe, so the field always has exactly three
            ' separators.
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(CurrentPageIDVal, 4)
            End If
            ' HdnStrTag is copied only when the rebuilt fourth segment is non-empty. Otherwise it
            ' keeps whatever value it already had.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The call is late bound, so any control that exposes a Checked property works. A control
    ''' without that property fails at run time, and the exception is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        'If u want full control on the Value of the flag....then make this to return what u wish to..
        Try
            If Ctrl.Checked = True Then : Return "Y" : Else : Return "N" : End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only an exact upper-case "Y" checks the control. Any other value, including "y", "" or
    ''' Nothing, unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then : Ctrl.Checked = True : Else : Ctrl.Checked = False : End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' StrType is trimmed and matched case-insensitively. A DBNull becomes "" for String and 0 for
    ''' the four numeric names. Line breaks are then removed and the result is trimmed. For example,
    ''' DBNull with "int32" gives "0", and "ab" &amp; vbCrLf &amp; "cd " gives "abcd".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            Select Case UCase(Trim(StrType))
                Case (UCase("String"))
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case (UCase("Int16")), (UCase("Int32")), (UCase("Int64")), (UCase("Double"))
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            ' vbCrLf is removed before the lone vbCr and vbLf. Each kind of break is dropped, and
            ' none is turned into a space.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue).ToString()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' CHILD=YES sets the flag to True, while NO or an absent key sets it to False. Any other value
    ''' leaves IsChildPage as it was. The result is stored in ViewState so that it persists across
    ''' postbacks.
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
    ''' The Session keys are built from segment 2 of the hidden field. Both the PrntTlBarAXN and
    ''' CALLED entries must exist. The stored action is copied into evOprtnTag, and the CALLED key
    ''' string is parsed to fill the form and run its toolbar action.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim CurrentPageIDVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(CurrentPageIDVal & "PrntTlBarAXN") Is Nothing = False Then
                If Not Session(CurrentPageIDVal & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(CurrentPageIDVal & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(CurrentPageIDVal & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "   --OMTask Related Procedures--   "
    ''' <summary>
    ''' One FnTaskGroupsProp(...) script call is emitted per TBLOMTASK row that has a non-empty
    ''' CTLID, with the calls separated by CR LF. Flag values are lower-cased, but the control ID
    ''' keeps its case. A row with CTLID txtA and ENABLE "Y" yields
    ''' FnTaskGroupsProp('txtA','y','','','',''). If no row qualifies, the function returns Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As System.Data.DataSet) As String
        Try
            'Get Pre-defined OM Control Properties saved in the table [TBLOMTASK]
            Dim StrTaskGroups As String
            Dim StrCtlIDVal As String
            Dim StrFocusToCtrlVal As String
            Dim StrEnableVal As String
            Dim StrVisibleVal As String
            Dim StrReadOnlyVal As String
            Dim StrRowHideVal As String
            Dim StrClearCtl As String

            Dim intCount As Integer
            Dim ToCount As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCount = 0 To ToCount
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").Rows(intCount)
                StrCtlIDVal = ""
                StrCtlIDVal = Trim(FnChkDBNull(dr("CTLID"), "String"))
                StrEnableVal = LCase(Trim(FnChkDBNull(dr("ENABLE"), "String")))
                StrVisibleVal = LCase(Trim(FnChkDBNull(dr("VISIBLE"), "String")))
                StrReadOnlyVal = LCase(Trim(FnChkDBNull(dr("READONLY"), "String")))
                StrRowHideVal = LCase(Trim(FnChkDBNull(dr("ROWHIDE"), "String")))
                StrClearCtl = LCase(Trim(FnChkDBNull(dr("CLEARCTL"), "String")))
                StrFocusToCtrlVal = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                If StrCtlIDVal <> "" Then
                    ' Appending with &= to the unassigned string works because VB concatenation
                    ' treats Nothing as "".
                    StrTaskGroups &= "FnTaskGroupsProp('" & StrCtlIDVal & "','" & StrEnableVal & "','" & StrVisibleVal & "','" & StrReadOnlyVal & "','" & StrRowHideVal & "','" & StrClearCtl & "')" & Chr(13) & Chr(10)
                    ' A non-empty FOCUSTOCTRL is written on every qualifying row, so the last such
                    ' row wins in ViewState.
                    If StrFocusToCtrlVal <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrlVal
                    End If
                End If
                dr = Nothing
            Next
            Return StrTaskGroups
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches store the script in ViewState and register it. The second argument is True
    ''' only when a startup script named "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As System.Data.DataSet)
        Try
            Dim StrTskProp As String = FnOMTaskGroupsProp(dsFlds)
            If StrTskProp <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrTskProp
                    ProcRegStartOMTask(StrTskProp, False)
                Else
                    ViewState("OMTaskGroup") = StrTskProp
                    ProcRegStartOMTask(StrTskProp, True)
                End If
                ' The focus target may come from ViewState saved on an earlier request, because a
                ' run that finds no FOCUSTOCTRL does not clear the key.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Looks for the DETAIL/Table element whose PageCtlName equals StrName and sets the text of its
    ''' first PageCtlCaption to ResValue. xmlDoc is changed in place. The function returns ResValue
    ''' only when that write happens, and otherwise returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strXPath As String
            Dim objParent As XmlNodeList
            Dim objNode As XmlNode
            Dim blnYes As Boolean
            blnYes = False
            ' VB treats "" as equal to Nothing here, so an empty ResValue also skips the lookup.
            If ResValue <> Nothing Then
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                objNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(objNode) Then
                    objParent = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objParent.Count > 0 Then
                        objParent.Item(0).InnerText = ResValue
                        blnYes = True
                    End If
                End If
            End If
            If blnYes = True Then
                Return ResValue
            Else
                Return (strCaptn)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue is "key|value,key|value", e.g. "A|1,B|2" sets Session("A")="1" and
    ''' Session("B")="2". An entry without a "|" is skipped, and segments after the second are
    ''' ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim StrArySess() As String
                StrArySess = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim AryIndx As Integer
                Dim AryCount As Integer = StrArySess.Length - 1
                For AryIndx = 0 To AryCount
                    If StrArySess(AryIndx) <> "" Then
                        ' FnSplit's result replaces this three-slot array. The Length check on the
                        ' next line is what rejects an entry that has no "|".
                        Dim StrSessKyVal(2) As String
                        StrSessKyVal = FnSplit(StrArySess(AryIndx), "|")
                        If StrSessKyVal(0) <> "" AndAlso StrSessKyVal.Length > 1 Then
                            Session(StrSessKyVal(0)) = StrSessKyVal(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This wraps Microsoft.VisualBasic.Split. An empty or Nothing input returns a one-element
    ''' array holding "", never an empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only CBOPurpose has a task, which refills it with the "ECSADV" list. Any other control ID
    ''' does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "ECSADV")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The normal path and the error path form a stash-and-restore pair keyed on the first '#'
    ''' segment. For example, a hidden value of "M#x" with ToolTxt "S" is moved into ViewState and
    ''' the field is cleared. A later error-path call made while ToolTxt is "M" puts "M#x" back and
    ''' empties ViewState.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                Dim ArySplitStr() As String 'use for spliting into an array of string
                If HdnDynTlBrChange.Value <> "" Then
                    ArySplitStr = Split(HdnDynTlBrChange.Value, "#")
                    If ArySplitStr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                Dim rowVal As String()
                ' A missing ViewState key is Nothing, which compares equal to "", so nothing is
                ' restored.
                If ViewState("DynTlBar") <> "" Then
                    rowVal = Split(ViewState("DynTlBar"), "#")
                    If rowVal(0) = ToolTxt.Value Then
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
    ''' The list comes from objOMan for strPurpose, using the current entity data serialized with a
    ''' fresh evDateTime stamp. The selected value is captured before Items.Clear so that it can be
    ''' reapplied afterwards.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrText As String = "<Select>"
            Dim StrValue As String = ""
            Dim objDlit As System.Data.DataSet

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            objDlit = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrText = ctrlName.SelectedItem.Text
                StrValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If objDlit.Tables.Count > 0 Then
                Dim objDTab As DataTable = objDlit.Tables(0)
                If objDTab.Rows.Count > 0 Then
                    Dim intCount As Integer
                    Dim ToCount As Integer = objDTab.Rows.Count - 1
                    For intCount = 0 To ToCount
                        ' With two or more columns, column 0 supplies the text and column 1 the
                        ' value. With a single column, column 0 supplies both.
                        If objDTab.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(objDTab.Rows(intCount).Item(0), objDTab.Rows(intCount).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(objDTab.Rows(intCount).Item(0), objDTab.Rows(intCount).Item(0)))
                        End If
                    Next
                End If
                objDTab = Nothing
            End If
            ' The earlier selection is restored after the refill when its value exists in the
            ' new list. The empty "<Select>" value always does.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "   --VB to XML Conversion--   "
    ''' <summary>
    ''' Each column of the first table is switched to Element mapping, so GetXml writes every value
    ''' as a child element. For example, a column held as attribute A="1" comes out as
    ''' &lt;A&gt;1&lt;/A&gt;. Blank or whitespace input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim dsFlds As New System.Data.DataSet
                dsFlds = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each dc As DataColumn In dsFlds.Tables(0).Columns
                    dc.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = dsFlds.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "   --Function used to assign and parse the value from the Session Stored KEY value--   "
    ''' <summary>
    ''' The key is split on StrSeperator. Segments 0 and 1 are not used here, segment 2 selects the
    ''' toolbar action, segment 3 selects the purpose and segment 4 fills FILFilePath. Segments
    ''' beyond 4 are ignored. For example, [k0,k1,"C","P1","f.txt"] selects P1 if it is listed, sets
    ''' the path to f.txt, sets ToolTxt to "C" and runs FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrTmpAry() As String = Split(KeyWords, StrSeperator)
            Dim intIndxUB As Integer = StrTmpAry.Length - 1
            Dim intIndx As Integer
            ' The loop runs only as far as the segments that exist, so a key with only four
            ' segments leaves FILFilePath untouched.
            For intIndx = 3 To intIndxUB
                Select Case intIndx
                    Case 3
                        ' FindByValue returns Nothing when the value is not in the list, and the
                        ' purpose is then left as it is.
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(StrTmpAry(3).ToString())
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = StrTmpAry(4).ToString()
                End Select
            Next
            If StrTmpAry.Length > 2 Then
                Select Case StrTmpAry(2)
                    Case "C"
                        'FOR COPY
                        ToolTxt.Value = StrTmpAry(2)
                        ' For "C", ToolTxt keeps "C" while the toolbar action run is "M".
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrTmpAry(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A key of fewer than three segments sets "Z" without running any toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "   --Common Toolbar Actions--   "
    ''' <summary>
    ''' Stores the first character of ViewState OprtnTagTemp in Session("ParentPgAction"), or the
    ''' first character of evOprtnTag when that ViewState key is unset. "G" is stored as "N". For
    ''' example, "GX" gives "N" and "E1" gives "E".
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
    ''' This is the reverse of FnAsgnSessionVar. The screen type "V" always uses "V", and any other
    ''' type takes the action stored in Session. The action is written to evOprtnTag before the form
    ''' is copied into the dataset.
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
    ''' FnAssignToDataset must run before serialization so that the form values are sent. The reply
    ''' array needs at least two elements: element 1 is parsed back into ColnEntVar and dsFlds, and
    ''' element 0 is returned. FnExecuteTask then runs on the refreshed data.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValues() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg),
                                                            blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = ArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pipeline as FnSaveValues but calls FnFetchFrmDB. The returned element 0 is
    ''' set before FnExecuteTask runs, and the function still exits normally afterwards.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValues() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = ArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This code matches FnRetValues line for line. Any difference in result comes only from the
    ''' dataset and column values set before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValues() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = ArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This code matches FnRetValues line for line. What it fetches depends only on the state
    ''' prepared in dsFlds and ColnEntVar beforehand.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValues() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = ArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This code matches FnRetValues line for line. evDateTime is restamped here, so each call
    ''' sends a fresh timestamp.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValues() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = ArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
