' Session, query-string and record round-trip helpers for this page. A pipe-joined hidden value
' (MID|SCR|MPT|ACR) carries screen context across postbacks, and its second segment scopes the
' Session keys that pass actions and key fields between parent and child screens. Task-group rows
' become client script calls, and combos are refilled from list data. Each save, fetch and delete
' wrapper follows the same order: copy the form into dsFlds, stamp evDateTime, serialize to XML
' for objOMan, parse the reply back into dsFlds, then run FnExecuteTask.
Imports System.Xml
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data

Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page

#Region " Page Level (Shared) Declarations "

#End Region

#Region " Controls "

#End Region

#Region " Supporting Functions and Procedures "

#Region " Page Init Functions and procedures "

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four pipe-separated segments in the order MID, SCR, MPT, ACR.
    ''' Each segment comes from the query string when that parameter is non-empty. Otherwise it is
    ''' whatever FnRetPageHdnVal returns for the same position of the previous hidden value, so a
    ''' postback without query parameters keeps the earlier context.
    ''' </summary>
    Private Function FnInitScrSessions()


        Try
            ' The old value is captured first because the lines below overwrite
            ' HdnPageQryStrVal.Value piece by piece, and the fallbacks must read the complete
            ' previous string, not the half-built one.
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
                ' The last segment gets no trailing pipe, so the result always has exactly three
                ' separators.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 4)
            End If


            ' HdnStrTag changes only when the fourth segment is non-empty; an empty ACR leaves its
            ' earlier value in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            ' The bare Throw rethrows the same exception with its stack intact; the Catch/Throw
            ' pairs throughout this file add no handling.
            Throw
        End Try

    End Function

#End Region

#Region "Common Helper Functions and Procedures"

#Region " Control Property Tasks "

    ''' <summary>
    ''' Checked is read late-bound, so Ctrl can be any control exposing a Checked property; an
    ''' object without one fails at run time. The result is the "Y"/"N" flag form that FnSetBlnValue
    ''' reads back.
    ''' </summary>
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
    ''' <summary>
    ''' Only an exact "Y" checks the control; "y", "", Nothing or any other text unchecks it.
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
    ''' This method is used to find the null value of every column in dataset.
    ''' Replace the column value by empty string if value is null.
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        ' The type name is trimmed and compared upper-cased, so "string" and " Int32 " both match.
        ' DBNull becomes "" for String and 0 for the listed numeric types. The value is then
        ' converted to text by Replace.
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' Line breaks are removed, not turned into spaces: "A" & CrLf & "B" becomes "AB". CrLf
            ' is stripped first so a pair is not handled twice, then any lone CR or LF.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' A missing CHILD parameter means False, "YES" means True and "NO" means False. Any other
    ''' value leaves IsChildPage as it was. The result goes to ViewState so later postbacks can read
    ''' it without the query string.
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
    ''' Session keys are prefixed with the screen id from segment 2, so separate screens do not
    ''' share PrntTlBarAXN or CALLED. Both keys must exist. The parent action is written to
    ''' evOprtnTag before the key fields are restored, because ProcRetKeyFldValFrmSes may start a
    ''' toolbar action.
    ''' </summary>
    Private Function FnGetItAction()

        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(strScrId & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try

    End Function

#Region " Group Tasks "


    ''' <summary>
    ''' Produces one FnTaskGroupsProp(...) script line per TBLOMTASK row, with the enable, visible,
    ''' read-only, row-hide and clear flags lower-cased. For example, CTLID TXTBrID with ENABLE "Y"
    ''' and VISIBLE "N" gives FnTaskGroupsProp('TXTBrID','y','n',...). FOCUSTOCTRL is not passed to
    ''' the script and keeps its case.
    ''' </summary>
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
                ' Rows with an empty CTLID are skipped entirely, including their focus target.
                ' Among the kept rows, the last non-empty FOCUSTOCTRL wins in ViewState.
                If CtlID <> "" Then
                    StrBld = StrBld & "FnTaskGroupsProp('" & CtlID & "','" & StrEnabled & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClrCtrl & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
                row = Nothing
            Next
            ' StrBld starts as Nothing, so an empty table returns Nothing, which callers compare
            ' as "".
            Return StrBld
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the generated script in ViewState in both branches. The second argument tells
    ''' ProcRegStartOMTask whether an "OMTask" startup script is already registered. When no script
    ''' is generated, nothing is registered and focus is not moved.
    ''' </summary>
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
                ' ViewState("FocusToCtrl") persists across postbacks, so focus may go to a control
                ' set by an earlier task-group load if this one named none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Validation Tasks "


#End Region

#Region " Web Page Caption Tasks "

    ''' <summary>
    ''' In VB, a string compared with Nothing treats Nothing as "", so an empty or missing ResValue
    ''' skips the lookup and returns strCaptn. Otherwise the first PageCtlCaption under the
    ''' DETAIL/Table entry whose PageCtlName equals StrName is overwritten in xmlDoc in place.
    ''' ResValue is returned only when that write happened.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim Isres As Boolean = False

            If ResValue <> Nothing Then
                Dim strXNodePath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim xNode As System.Xml.XmlNode = xmlDoc.SelectSingleNode(strXNodePath)
                If Not (IsNothing(xNode)) Then
                    Dim xNodeCapTag As XmlNodeList = xNode.ParentNode.SelectNodes("PageCtlCaption")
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

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Reads evOMSessionValue as comma-separated key|value pairs: "BrID|10,PrdID|20" sets
    ''' Session("BrID")="10" and Session("PrdID")="20". Entries that are empty, have no pipe, or
    ''' have an empty key are ignored. Text after a second pipe is dropped, so "K|a|b" stores "a".
    ''' </summary>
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

    ''' <summary>
    ''' Only CBOAssetType is handled, by refilling it with list purpose "ASSET"; any other control
    ''' id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOAssetType"
                    FnFillcombo(CBOAssetType, "ASSET")

            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first "#"-separated segment of HDNDynTlBrChange is an action code compared with ToolTxt.
    ''' On the normal path, a pending change for a different action is moved into ViewState and the
    ''' hidden field is cleared. On the error path, a parked change whose action matches the current
    ''' ToolTxt is put back and ViewState is emptied.
    ''' </summary>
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


#Region " Web Page Populate/Fill or ComboBox Function "

    ''' <summary>
    ''' Refreshes evDateTime, then requests the list for strPurpose through objOMan using the
    ''' serialized dsFlds, and turns the XML reply into a DataSet. The list always starts with a
    ''' "&lt;Select&gt;" item whose value is empty.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsGen As DataSet
            Dim intMaxRow As Integer
            Dim strTempOptn As String = "<Select>"
            Dim intCount1 As Integer
            Dim dttable As DataTable
            Dim strTempVal As String = ""

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsGen = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current value is captured before Items.Clear so it can be reselected after the
            ' rebuild.
            If Not (IsNothing(ctrlName.SelectedItem)) Then
                strTempOptn = ctrlName.SelectedItem.Text
                strTempVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsGen.Tables.Count > 0 Then
                dttable = dsGen.Tables(0)
                If dttable.Rows.Count > 0 Then
                    intMaxRow = dttable.Rows.Count - 1
                    For intCount1 = 0 To intMaxRow
                        ' With two or more columns, column 0 is the text and column 1 the value;
                        ' with one column, column 0 serves as both.
                        If dttable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dttable.Rows(intCount1)(0), dttable.Rows(intCount1)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dttable.Rows(intCount1)(0), dttable.Rows(intCount1)(0)))
                        End If
                    Next
                End If
                dttable = Nothing
            End If
            ' The old selection is restored only when a row with the same value still exists after
            ' the refill.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strTempVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strTempVal, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region " Page Event Procedures "

#End Region

#Region "Other Functions "

    ''' <summary>
    ''' Splits KeyWords on StrSeperator. Segments 3, 4 and 5 fill TXTBrID, TXTPrdID and
    ''' TXTAccountID; segments past 5 are ignored, and missing ones leave their boxes untouched.
    ''' Segment 2 is the action: for segments [x, y, "C", "01", "P1", "A9"], ToolTxt becomes "C" but
    ''' the toolbar runs as "M", and TXTBrID becomes "01".
    ''' </summary>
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
                        TXTPrdID.Text = StrArrKeyValuePair(4).ToString

                    Case 5
                        TXTAccountID.Text = StrArrKeyValuePair(5).ToString
                End Select
            Next
            If StrArrKeyValuePair.Length > 2 Then
                Select Case StrArrKeyValuePair(2)
                    Case "C"
                        ToolTxt.Value = StrArrKeyValuePair(2)
                        FnToolbarActions("M", True)
                    ' An empty action is normalised to "Z" both in ToolTxt and for the toolbar
                    ' call.
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArrKeyValuePair(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With two segments or fewer, the action falls back to "Z" and FnToolbarActions is
                ' not called.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ViewState("OprtnTagTemp") takes priority over evOprtnTag. Only the first character is
    ''' stored, and "G" is mapped to "N": "GX" gives "N" and "M1" gives "M". An empty source stores
    ''' "".
    ''' </summary>
    Function FnAsgnSessionVar()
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
    ''' Reverses FnAsgnSessionVar. A "V" screen type forces "V"; otherwise the stored ParentPgAction
    ''' is used. Writing it to evOprtnTag and then calling FnAssignToDataset puts the action into
    ''' dsFlds for the next server call.
    ''' </summary>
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


    ''' <summary>
    ''' FnAssignToDataset must run first so that the serialized XML holds the current form values.
    ''' Element 0 of FnSetToDB's result is returned to the caller. Element 1 is XML parsed back into
    ''' dsFlds, so FnExecuteTask runs against the saved record. There is no declared return type, so
    ''' the result is an Object.
    ''' </summary>
    Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but through FnFetchFrmDB, so dsFlds is refilled from the
    ''' fetched record before FnExecuteTask runs.
    ''' </summary>
    Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The body is identical to FnRetValues, with the same FnFetchFrmDB call; nothing here
    ''' distinguishes the request, so any difference comes from what dsFlds already holds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch sequence to FnRetValues; the request differs only by what dsFlds and its
    ''' event columns contain when called.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch sequence to FnRetValues; the returned element 0 goes back to the caller and
    ''' element 1 replaces dsFlds.
    ''' </summary>
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip through FnDeleteFrmDB. The reply is still parsed into dsFlds before
    ''' FnExecuteTask, so the task step sees the server's response to the delete.
    ''' </summary>
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
