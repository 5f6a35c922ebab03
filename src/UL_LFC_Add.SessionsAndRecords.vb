' Helper members of the UL_LFC_Add page. They keep screen context across postbacks, convert
' between controls and "Y"/"N" or DBNull-free strings, turn rows of TBLOMTASK into a startup
' script, and refill combos. The data-access wrappers all follow one sequence: FnAssignToDataset,
' stamp evDateTime, serialize ColnEntVar and dsFlds through objXmlMsg, call objOMan, parse element
' 1 of the reply back into dsFlds, return element 0, then run FnExecuteTask(False). State lives in
' HdnPageQryStrVal, in ViewState keys (IsChildPage, OMTaskGroup, FocusToCtrl, DynTlBar) and in
' Session keys prefixed by the screen id. Every method rethrows any exception unchanged.
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Xml
Imports Microsoft.VisualBasic


Imports WELNONOFRW
Imports WELNONOFRW.FRW


Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

#Region "Session Management"
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four pipe-separated slots, MID|SCR|MPT|ACR. Each slot takes the
    ''' query-string value when it is present, otherwise the same-numbered slot of the old hidden
    ''' value, so a postback without a query string keeps its context. For example, MID=M1, SCR=S2,
    ''' MPT=P and ACR=A give "M1|S2|P|A".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value must be captured first, because the assignment for slot 1 overwrites
            ' the field that the later fallbacks read from.
            Dim StrPrevHdnValue As String
            StrPrevHdnValue = HdnPageQryStrVal.Value
            ' In VB a missing query key (Nothing) compares equal to "", so an absent parameter
            ' falls back exactly like an empty one.
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrevHdnValue, 1) & "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrevHdnValue, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrevHdnValue, 3) & "|"
            End If

            ' The last slot gets no trailing pipe.
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrevHdnValue, 4)
            End If
            ' HdnStrTag is only overwritten when the ACR slot is non-empty; otherwise it keeps
            ' whatever it held before.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Conversion Function"

    ''' <summary>
    ''' The call is late-bound, so any object with a Checked property works. The result is "Y" only
    ''' when Checked is True, and "N" otherwise.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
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

    ' CCBS 3.0.0 REWORK
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        ' Only the exact string "Y" checks the control; "y", "", Nothing or any other value
        ' unchecks it.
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

#End Region


#Region "Verify child page"
    ''' <summary>
    ''' Replaces DBNull with "" for "String", or with 0 for the listed numeric type names; the type
    ''' name is trimmed and matched case-insensitively. It then strips line breaks and trims, so
    ''' DBNull with "Int32" comes back as "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = Int(0)
                    End If
            End Select
            ' CRLF pairs are removed first, then any lone CR or LF left over, so values spanning
            ' several lines collapse onto one line.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' A missing CHILD key sets False, and only exact "YES" or "NO" change the flag. Any other
    ''' value leaves IsChildPage as it was, but that value is still copied to ViewState.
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
#End Region


#Region "Dynamic Option Pop-Up and Group Management"
    ''' <summary>
    ''' Uses slot 2 of the hidden value (the screen id) as a prefix for session keys. Only when both
    ''' the parent toolbar action and the CALLED string exist is the action written to evOprtnTag.
    ''' After that, the CALLED string is replayed to fill key fields and toolbar mode.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    'Modified on 20-OCT-2007  For Bug # CCBS SIT0.0 - Paging problem in Edit Customer
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ' This runs after evOprtnTag is updated, so the toolbar actions it triggers
                    ' see the parent's action.
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "OM TaskGroups"


    ''' <summary>
    ''' Each TBLOMTASK row with a non-empty CTLID adds one line,
    ''' FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clearctl'). The flags are
    ''' lowercased; the id and the focus target keep their case. For example, CTLID "TXTEmpNo" with
    ''' ENABLE "N" gives FnTaskGroupsProp('TXTEmpNo','n','','','','').
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim i As Integer
        Try
            Dim StrJSTaskGroup As String
            Dim StrCtlId As String
            Dim StrEnable As String
            Dim StrVisible As String
            Dim StrReadOnly As String
            Dim StrRowHide As String
            Dim StrClrCtl As String
            Dim StrFocusToCtrl As String

            ' If no row qualifies, StrJSTaskGroup is never assigned and the function returns
            ' Nothing, which callers see as equal to "".
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(i)
                    StrCtlId = ""
                    StrCtlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClrCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If StrCtlId <> "" Then 'same as FnCASASetCtlProp in cust defined commented fn in old screen
                        StrJSTaskGroup = StrJSTaskGroup & "FnTaskGroupsProp(" & "'" & StrCtlId & "'" & _
                                        ",'" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClrCtl & "')" + vbCrLf
                        ' When several rows name a focus control, the last one wins. This method
                        ' never clears FocusToCtrl, so a value stored earlier stays in ViewState.
                        If StrFocusToCtrl <> "" Then
                            ViewState("FocusToCtrl") = StrFocusToCtrl
                        End If
                    End If                        'as usual there is no focus control
                End With
            Next
            Return StrJSTaskGroup
        Catch
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Builds the task-group script and, when it is non-empty, stores it in ViewState. It then
    ''' hands the script to ProcRegStartOMTask, passing whether the "OMTask" startup key is already
    ''' registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim strTaskGroup As String
            strTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If Not strTaskGroup = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strTaskGroup
                    ProcRegStartOMTask(strTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strTaskGroup
                    ProcRegStartOMTask(strTaskGroup, True)
                End If
                ' Focus is applied only when a script was produced, and it uses whichever
                ' FocusToCtrl is currently in ViewState.
                If ViewState("FocusToCtrl") <> Nothing Then          'Page FocusControl management
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Set Caption"

    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in xmlDoc itself. It then returns ResValue; if no match is found, or ResValue
    ''' is Nothing or "", it returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnFound As Boolean
        Dim xmlNdLst As XmlNodeList
        Dim xmlNode As XmlNode
        Try
            blnFound = False
            ' A VB string comparison with Nothing is also true for "", so an empty resource value
            ' never replaces a caption.
            If Not ResValue = Nothing Then
                xmlNode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(xmlNode) Then
                    xmlNdLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If blnFound = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "OM Fn Session management "

    ''' <summary>
    ''' Reads evOMSessionValue as comma-separated name|value pairs and copies each pair into
    ''' Session. For example, "A|1,B|2" sets Session("A")="1" and Session("B")="2".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim StrVariables() As String
                Dim intUBound As Integer
                Dim j As Integer
                Dim StrNameValue(2) As String

                StrVariables = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intUBound = StrVariables.Length - 1

                For j = 0 To intUBound
                    If Not StrVariables(j) = "" Then
                        StrNameValue = FnSplit(StrVariables(j), "|")
                        ' Entries with an empty name or no pipe are skipped, and anything after a
                        ' second pipe is ignored.
                        If Not StrNameValue(0) = "" AndAlso StrNameValue.Length > 1 Then Session(StrNameValue(0)) = StrNameValue(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Common Function"
    ''' <summary>
    ''' Microsoft.VisualBasic.Split returns a one-element array holding "" for an empty input, so
    ''' callers always get at least one element.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Control Specific Tasks"

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
            End Select

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Record ReSelection"
    ''' <summary>
    ''' HdnDynTlBrChange holds "#"-separated text whose first part is a toolbar mode compared with
    ''' ToolTxt. On a normal call, a value whose mode differs from the current ToolTxt is parked in
    ''' ViewState and the field is cleared. On an error-message call, the parked value is restored
    ''' only when ToolTxt matches its mode.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim StrTlBarDynAdd() As String
        Dim StrTlBrString() As String
        Try
            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then  'Dynamic ToolBar addition Error Fn call here
                    StrTlBarDynAdd = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrTlBarDynAdd(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' The parked value is cleared once restored, so it is handed back at most once.
                If ViewState("DynTlBar") <> "" Then
                    StrTlBrString = Split(ViewState("DynTlBar"), "#")
                    If StrTlBrString(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Combo Box Modifs"
    ''' <summary>
    ''' Stamps evDateTime, serializes the page state, asks objOMan.FnRtnListItem for the list
    ''' matching strPurpose and parses the reply into a DataSet. The combo is then rebuilt behind a
    ''' "&lt;Select&gt;" entry: the first column gives the text, and the second column gives the
    ''' value when present, otherwise the first.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrListText As String = "<Select>"
            Dim StrListValue As String = ""
            Dim dsTemp As DataSet
            Dim RowCntr As Integer

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsTemp = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is saved before Items.Clear so it can be reselected
            ' afterwards.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrListText = ctrlName.SelectedItem.Text
                StrListValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsTemp.Tables.Count > 0 Then
                With dsTemp.Tables(0)
                    If .Rows.Count > 0 Then
                        For RowCntr = 0 To .Rows.Count - 1
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(RowCntr)(0), .Rows(RowCntr)(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(RowCntr)(0), .Rows(RowCntr)(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The saved value is trimmed and stripped of line breaks before the lookup. If it is
            ' not in the new list, the placeholder stays selected.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrListValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrListValue, "String")).Selected = True

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Other SubRoutines"

    ''' <summary>
    ''' Splits the CALLED string on StrSeperator. Parts 3 to 5 fill TXTEmpNo, TXTBranchID and
    ''' TXTBenefitID, and part 2 picks the toolbar mode. For example, parts [x, y, "M", "E1", "B2"]
    ''' set TXTEmpNo to "E1", TXTBranchID to "B2", and ToolTxt to "M", then run
    ''' FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try

            Dim StrSplitValues() As String
            StrSplitValues = Split(KeyWords, StrSeperator)
            Dim intUBound As Integer
            Dim intCounter As Integer
            intUBound = StrSplitValues.Length - 1           ' Split function returns 1 greater than no. of splits

            ' Starting at 3 and stopping at the upper bound means missing trailing parts leave
            ' their fields untouched.
            For intCounter = 3 To intUBound
                Select Case intCounter
                    Case 3
                        CType(TXTEmpNo, TTtext.FRW.TTtext).Text = StrSplitValues(3).ToString
                    Case 4
                        CType(TXTBranchID, TTtext.FRW.TTtext).Text = StrSplitValues(4).ToString
                    Case 5
                        CType(TXTBenefitID, TTtext.FRW.TTtext).Text = StrSplitValues(5).ToString
                End Select
            Next
            If StrSplitValues.Length > 2 Then                           ' When Menu  is clicked
                Select Case StrSplitValues(2)
                    ' "C" is kept in ToolTxt, but the toolbar is configured as mode "M".
                    Case "C"
                        ToolTxt.Value = StrSplitValues(2)               'Consider Passed Value
                        FnToolbarActions("M", True)
                    Case ""                                             'Default case
                        ToolTxt.Value = "Z"                             'Consider such value as of Add/Mod
                        FnToolbarActions("Z", True)                     'Perform two steps;i.e.,toolbar config and record selection
                    Case Else
                        ToolTxt.Value = StrSplitValues(2)               'May be of any form Add/Mod
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"             'Other than MENU click events such as errmsg, then consider as of Add/Mod 
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the first character of OprtnTagTemp in Session("ParentPgAction"), or of evOprtnTag
    ''' when OprtnTagTemp is absent, mapping "G" to "N". So "GX" stores "N" and "MOD" stores "M".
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
    ''' Restores ToolTxt from Session("ParentPgAction"), unless the screen type is "V", which forces
    ''' "V". It then writes ToolTxt to evOprtnTag before FnAssignToDataset, so the dataset carries
    ''' the restored action.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If 'Modified on 20040729 for View
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False) 'Modified on 20040729 for View
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Add Validation Class"

   
    ''' <summary>
    ''' FnAssignToDataset runs first so that dsFlds holds the current form values before
    ''' serialization. The reply's element 1 is parsed back into dsFlds before FnExecuteTask runs,
    ''' so post-save tasks see the returned data.
    ''' </summary>
    Public Function FnSaveValues()
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMOutput() As String
            StrOMOutput = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 of the reply is the function's result; any message text from parsing goes
            ' to StrRtnErrMsg rather than the return value.
            FnSaveValues = StrOMOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fetches through objOMan.FnFetchFrmDB using the shared request and reply sequence described
    ''' for FnSaveValues.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMOutput() As String
            StrOMOutput = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrOMOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Its body matches FnRetValues exactly, so any difference in what comes back depends on values
    ''' already in ColnEntVar or dsFlds when it is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMOutput() As String
            StrOMOutput = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrOMOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Its body is identical to FnRetValues and FnGetUnauthorised; the result depends only on the
    ''' state set up before the call.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMOutput() As String
            StrOMOutput = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrOMOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Its body is the same fetch sequence again, with no argument of its own to tell it apart.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMOutput() As String
            StrOMOutput = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrOMOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence, but the serialized request goes to objOMan.FnDeleteFrmDB, and the reply is
    ''' still parsed back into dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrOMOutput() As String
            StrOMOutput = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrOMOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
