' Keeps a screen's context in hidden fields, ViewState and Session, converts between form controls
' and "Y"/"N" or database values, builds client-side control-state script from task rows, and runs
' the record operations. Screen context lives in HdnPageQryStrVal as "MID|SCR|MPT|ACR", and
' FnGetItAction reads its second slot to build screen-specific session keys. Each save, fetch and
' delete method calls FnAssignToDataset and stamps evDateTime. It then sends the XML that
' objXmlMsg builds from ColnEntVar and dsFlds to objOMan, parses the second reply element back
' into dsFlds, and calls FnExecuteTask(False). FnAsgnSessionVar and FnRetSessionVar pass the
' parent's action through Session("ParentPgAction").
Imports System.Web.UI.WebControls

Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page
#Region " Variable Declaration "

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal slot by slot. Each slot takes the query string value when it is
    ''' non-empty, otherwise the same slot of the value held before this call. For example, a
    ''' request with MID=5, SCR=BU01, MPT=A and ACR=X gives "5|BU01|A|X", and a later request with
    ''' no such query values keeps those four values.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is captured first because the hidden field is overwritten as it is
            ' rebuilt below, so reading it later would return the half-built string.
            Dim strPageHdnVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = CStr(Request.QueryString("MID")) & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPageHdnVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(strPageHdnVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(strPageHdnVal, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' The fourth slot ends the string, so no trailing separator is appended.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(strPageHdnVal, 4)
            End If
            ' HdnStrTag changes only when the fourth slot is non-empty; otherwise it keeps
            ' whatever value it already had.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Late-bound, so any control exposing a Checked property works; a control without one raises a
    ''' runtime error that is rethrown.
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
    ''' Only the exact string "Y" checks the control; "y", an empty string or any other value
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
    ''' Replaces DBNull with "" for "String" or 0 for the numeric type names, matching the type name
    ''' without regard to case or surrounding spaces. It then strips every CR and LF and trims, so
    ''' DBNull with "Int32" returns "0" and "  ab" &amp; vbCrLf &amp; "cd " returns "abcd".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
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
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A CHILD value other than exactly "YES" or "NO" leaves IsChildPage as it was, and whatever
    ''' value results is saved to ViewState("IsChildPage").
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Session keys are prefixed with the screen id from slot 2 of HdnPageQryStrVal. Only when both
    ''' the parent toolbar action and the CALLED key string exist for this screen is the action
    ''' copied into evOprtnTag and the key fields restored.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Session(strScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Emits one line per TBLOMTASK row with a non-empty CTLID, such as
    ''' FnTaskGroupsProp('TXTYear','n','y','','','') followed by CRLF. The flags are lowercased but
    ''' the control id keeps its case. Rows without CTLID are skipped together with their
    ''' FOCUSTOCTRL, and when several rows name a focus control, the last one wins.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim CtlID As String
            Dim Enable As String
            Dim Visible As String
            Dim ReadOnly1 As String
            Dim ROWHIDE As String
            Dim ClearCtl As String
            Dim OMTaskGroup As String
            Dim FocusToCtrl As String
            For Count As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(Count)
                    CtlID = ""
                    CtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    Enable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    Visible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    ReadOnly1 = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    ROWHIDE = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    ClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    FocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If CtlID <> "" Then
                        OMTaskGroup += "FnTaskGroupsProp('" + CtlID + "','" + Enable + "','" + Visible + "','" + ReadOnly1 + "','" + ROWHIDE + "','" + ClearCtl + "')" & vbCrLf
                        If FocusToCtrl <> "" Then
                            ViewState("FocusToCtrl") = FocusToCtrl
                        End If
                    End If
                End With
            Next
            ' With no qualifying rows this returns Nothing, which VB string comparison treats as
            ' equal to "", so the caller's empty check still skips registration.
            Return OMTaskGroup
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the script in ViewState and registers it. The second argument is True only when a
    ''' startup script keyed "OMTask" is already registered on this page.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim OMTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            If OMTaskGroup <> "" Then
                If Not Page.IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = OMTaskGroup
                    ProcRegStartOMTask(OMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = OMTaskGroup
                    ProcRegStartOMTask(OMTaskGroup, True)
                End If
                ' ViewState persists across postbacks and this key is not cleared here, so a focus
                ' target from an earlier request is applied again.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName, overwrites its first
    ''' PageCtlCaption with ResValue and returns ResValue. If ResValue is empty, the control is not
    ''' found or it has no caption child, xmlDoc is left unchanged and strCaptn is returned.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim CaptionNode As System.Xml.XmlNodeList
            Dim CntrlNode As System.Xml.XmlNode
            Dim CtrlCapFound As Boolean = False
            ' In VB, an empty string compares equal to Nothing, so an empty ResValue also skips
            ' the lookup.
            If ResValue <> Nothing Then
                Dim PathTxt As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                CntrlNode = xmlDoc.SelectSingleNode(PathTxt)
                If Not IsNothing(CntrlNode) Then
                    CaptionNode = CntrlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If CaptionNode.Count > 0 Then
                        CaptionNode.Item(0).InnerText = ResValue
                        CtrlCapFound = True
                    End If
                End If
            End If
            If CtrlCapFound = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    ''''''''''''''''Additional Functions'''''''''''''''''

    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' Expects "key|value,key|value". For example, "BRN|01,EMP|42" sets Session("BRN")
                ' = "01" and Session("EMP") = "42". A pair without "|" is skipped.
                Dim SessVals() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For SessCount As Integer = 0 To SessVals.Length - 1
                    If SessVals(SessCount) <> "" Then
                        Dim KeyValue(2) As String
                        KeyValue = FnSplit(SessVals(SessCount), "|")
                        ' Extra separators are ignored past the second part, so "A|b|c" sets
                        ' Session("A") to "b".
                        If KeyValue(0) <> "" AndAlso KeyValue.Length > 1 Then
                            Session(KeyValue(0)) = KeyValue(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Wraps the VB Split function; an empty input yields a one-element array holding "", which the
    ''' session loop above skips.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim arrStrToArr() As String
            arrStrToArr = Split(Value, Splitter)
            Return arrStrToArr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only CBOMonth has a control-specific task, reloading its list for purpose "Month"; any other
    ''' id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOMonth"
                    FnFillcombo(CBOMonth, "Month")

            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first "#" part of the pending toolbar change is compared with ToolTxt. On a normal call,
    ''' a change whose action differs is moved into ViewState and the hidden field is cleared. On
    ''' the error-message path, it is moved back only when the actions match. For example, "M#x"
    ''' with ToolTxt "A" is moved aside, and a later error call with ToolTxt "M" restores "M#x".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim AryValues() As String = Split(HdnDynTlBrChange.Value, "#")
                    If AryValues(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim AryValues() As String = Split(ViewState("DynTlBar"), "#")
                    If AryValues(0) = ToolTxt.Value Then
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
    ''' Asks objOMan for the list matching strPurpose, sending the current dataset XML with a fresh
    ''' evDateTime. The control is then rebuilt as "&lt;Select&gt;" followed by one item per row of
    ''' the first table. Column 0 supplies the text and column 1 the value, or column 0 supplies
    ''' both when there is only one column.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim dsList As DataSet
        Dim StrSelectText As String = "<Select>"
        Dim StrSelectValue As String = ""
        Dim k As Integer
        Dim dtList As DataTable
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The selection is read before Items.Clear below, which would otherwise discard it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelectText = ctrlName.SelectedItem.Text
                StrSelectValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The placeholder is added even when the reply holds no tables, so the list is never
            ' left empty.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                dtList = dsList.Tables(0)
                If dtList.Rows.Count > 0 Then
                    For k = 0 To dtList.Rows.Count - 1
                        If dtList.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtList.Rows(k).Item(0), dtList.Rows(k).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtList.Rows(k).Item(0), dtList.Rows(k).Item(0)))
                        End If
                    Next
                End If
                dtList = Nothing
            End If

            ' Reselects the earlier value after the reload. If that value is no longer listed,
            ' FindByValue returns Nothing and nothing is reselected. An empty earlier selection
            ' always matches the "<Select>" item.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrSelectValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrSelectValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The key string is split on StrSeperator. Slots 0 and 1 are ignored, slot 2 is the action,
    ''' and slots 3 to 7 fill branch, employee number, year, month and designation. Because the loop
    ''' stops at the array's end, a short string leaves later fields untouched and slots beyond 7
    ''' are ignored. For example, with "~" as separator, "a~b~C~01~42" fills only branch and
    ''' employee number.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim arrStr() As String = Split(KeyWords, StrSeperator)
            For i As Integer = 3 To arrStr.Length - 1
                Select Case i
                    Case 3
                        TXTBranchID.Text = arrStr(3).ToString
                    Case 4
                        TXTEmpNo.Text = arrStr(4).ToString
                    Case 5
                        TXTYear.Text = arrStr(5).ToString
                    Case 6
                        ' The month is selected only when CBOMonth already holds it.
                        Dim MonthItem As ListItem = CBOMonth.Items.FindByValue(arrStr(6).ToString)
                        If Not IsNothing(MonthItem) Then
                            CBOMonth.ClearSelection()
                            MonthItem.Selected = True
                        End If
                    Case 7
                        TXTDesig.Text = arrStr(7).ToString

                End Select
            Next
            ' "C" is kept in ToolTxt as "C" but runs toolbar action "M", an empty action becomes
            ' "Z", and any other action runs as given.
            If arrStr.Length > 2 Then
                Select Case arrStr(2)
                    Case "C"
                        ToolTxt.Value = arrStr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrStr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A key string with fewer than two separators sets "Z" without running any toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Stores the first character of the current operation tag for the child page, preferring
    ''' ViewState("OprtnTagTemp") over the evOprtnTag column. A leading "G" is recorded as "N", so
    ''' "G..." stores "N" and "M..." stores "M".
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
    ''' Screens of type "V" always restore "V"; others restore the parent action from Session. The
    ''' value is written to ToolTxt and evOprtnTag before FnAssignToDataset runs.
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

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Performs the Save Operation of the Screen
    ''' </summary>
    ''' -----------------------------------------------------------------------------

    Public Function FnSaveValues()
        ' The assignment and timestamp come before serialization so the XML sent to FnSetToDB
        ' carries them. The reply's second element is parsed back into dsFlds before FnExecuteTask
        ' runs, and the first element is returned. A reply with fewer than two elements raises an
        ' index error that is rethrown.
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMsg As String()
            arrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            'Used During View/Update
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMsg As String()
            ' Same sequence as the save, but uses FnFetchFrmDB.
            arrMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            'Used During Authorization
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMsg As String()
            ' This request is built exactly as in FnRetValues, so any different result depends
            ' only on values already set in ColnEntVar and dsFlds.
            arrMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = arrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            'Used During History
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMsg As String()
            ' Identical fetch sequence; the returned first element is the method's result.
            arrMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            'Used During Draft
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMsg As String()
            ' Identical fetch sequence to the view, authorization and history methods.
            arrMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try
            'Used During Delete
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMsg As String()
            ' Uses FnDeleteFrmDB, and its reply is parsed into dsFlds the same way as for the
            ' save.
            arrMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
