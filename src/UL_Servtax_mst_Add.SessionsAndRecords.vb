' Helpers for the service-tax add page that keep screen state across requests and run its data
' round trips. Screen identity lives in HdnPageQryStrVal as four pipe-separated fields (MID, SCR,
' MPT, ACR), and the SCR field prefixes the session keys through which a parent screen passes its
' toolbar action and key values. The fetch, save, draft, history, unauthorised and delete methods
' all run the same sequence: copy page values into dsFlds, stamp evDateTime, serialize ColnEntVar
' and dsFlds to XML for objOMan, parse element 1 of the reply back into dsFlds, return element 0,
' then run FnExecuteTask(False). Dropdowns and OM task scripts are also filled from objOMan data
' or dataset rows here.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_Loans
Imports WELNONOFRW.FRW.TTXMLMessage

Imports System.Web.UI.HtmlControls
Imports System.Data
Imports WELNONOFRW.FRW.TTAlertMsg
Imports System.Xml


Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Rebuilds the hidden field in the fixed order MID|SCR|MPT|ACR, taking each field from the
    ''' query string when it is non-empty and otherwise from the same position of the previous
    ''' hidden value, so a request carrying only SCR replaces just the second field and keeps the
    ''' others.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrQueryString As String

            ' The old value must be saved first because the lines below overwrite HdnPageQryStrVal
            ' before its later fields are read back.
            StrQueryString = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrQueryString, 1) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrQueryString, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrQueryString, 3) & "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                ' ACR is the last field, so no trailing pipe is added.
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrQueryString, 4)
            End If
            ' HdnStrTag changes only when the fourth field is non-empty; an empty ACR leaves the
            ' previous tag in place.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Late-bound, so any object exposing Checked works; it returns "Y" only when Checked is True
    ''' and "N" otherwise, and an object without Checked raises a late-binding error that is
    ''' rethrown.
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

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only the exact string "Y" checks the control; "y", "", Nothing or any other value
            ' clears it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and upper-cased, so " string " and "STRING" behave alike;
            ' DBNull becomes "" for String and 0 for the numeric names, and any other type name
            ' leaves the value as it is.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' All line breaks are removed before trimming, so "  ab" & vbCrLf & "cd " comes back
            ' as "abcd", and a numeric 0 comes back as the string "0".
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


            ' A missing CHILD parameter means not a child page; only the exact values "YES" and
            ' "NO" set the flag, so any other value leaves IsChildPage as it already was.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ' Kept in ViewState so postbacks can recover the flag without the query string.
            ViewState("IsChildPage") = IsChildPage

        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim StrScreenIDvar As String
            ' Field 2 of the hidden value is the screen ID, which namespaces the session keys the
            ' parent screen wrote.
            StrScreenIDvar = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScreenIDvar + "PrntTlBarAXN") Is Nothing Then
                ' Both keys must exist: the operation tag is set from the parent's toolbar action
                ' and then the key fields are loaded from the CALLED string, which also drives the
                ' toolbar.
                If Not Session(StrScreenIDvar + "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScreenIDvar + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScreenIDvar + "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    '************************************************************************
    '  Purpose  : In this subroutine all tasks are serialized.          
    '************************************************************************
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As System.Data.DataSet) As String
        ' Emits one FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clear') line
        ' per row whose CTLID is non-empty, with the flag columns lower-cased, so a row with CTLID
        ' TXTA, ENABLE "N", VISIBLE "Y" yields FnTaskGroupsProp('TXTA','n','y',...). Rows with an
        ' empty CTLID are skipped together with their focus value.
        Try
            Dim StrValue As String
            Dim k As Int32
            For k = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim DrOmTable As System.Data.DataRow
                DrOmTable = dsFlds.Tables("TBLOMTASK").Rows(k)
                Dim CtlId As String
                Dim CtlEnable As String
                Dim CtlVisible As String
                Dim CtlReadonly As String
                Dim CtlRowhide As String
                Dim CtlClear As String
                Dim CtlFoucs As String

                CtlId = ""
                CtlId = Trim(FnChkDBNull(DrOmTable.Item("CTLID"), "String"))
                CtlEnable = LCase(Trim(FnChkDBNull(DrOmTable.Item("ENABLE"), "String")))
                CtlVisible = LCase(Trim(FnChkDBNull(DrOmTable.Item("VISIBLE"), "String")))
                CtlReadonly = LCase(Trim(FnChkDBNull(DrOmTable.Item("READONLY"), "String")))

                CtlRowhide = LCase(Trim(FnChkDBNull(DrOmTable.Item("ROWHIDE"), "String")))
                CtlClear = LCase(Trim(FnChkDBNull(DrOmTable.Item("CLEARCTL"), "String")))
                CtlFoucs = Trim(FnChkDBNull(DrOmTable.Item("FOCUSTOCTRL"), "String"))
                If Not CtlId = "" Then
                    StrValue = StrValue & "FnTaskGroupsProp('" & CtlId & "','" & CtlEnable & "','" & CtlVisible & "','" & CtlReadonly & "','" & CtlRowhide & "','" & CtlClear & "')" & vbCrLf
                    If Not CtlFoucs = "" Then
                        ' Later rows overwrite earlier ones, so the last non-empty FOCUSTOCTRL
                        ' among kept rows wins.
                        ViewState("FocusToCtrl") = CtlFoucs
                    End If
                End If
                DrOmTable = Nothing
            Next
            ' With no rows StrValue is still Nothing, which the caller's comparison with "" treats
            ' as empty.
            Return StrValue
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As System.Data.DataSet)
        Try
            Dim StrOMTask As String
            StrOMTask = FnOMTaskGroupsProp(dsFlds)
            ' Nothing is stored or registered when no row produced a script line.
            If Not StrOMTask = "" Then
                ' The second argument of ProcRegStartOMTask tells it whether an "OMTask" startup
                ' script is already registered; the script is saved to ViewState in both cases.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, True)
                End If
                ' ViewState persists across postbacks, so a focus target stored on an earlier
                ' request is applied again even when the current rows set none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim PgeCtrlCapNd As System.Xml.XmlNodeList
            Dim CtrlIdNd As System.Xml.XmlNode
            Dim StrQry As String
            Dim chekCap As Boolean = False

            ' An empty or Nothing replacement skips the lookup and the original caption is
            ' returned unchanged.
            If Not ResValue = Nothing Then
                ' Selects the PageCtlName node of the DETAIL/Table row whose PageCtlName equals
                ' StrName; the caption edited is its sibling under the same Table element.
                StrQry = "DETAIL/Table" & "[PageCtlName='" & StrName & "']/PageCtlName"
                CtrlIdNd = xmlDoc.SelectSingleNode(StrQry)
                If Not IsNothing(CtrlIdNd) Then
                    PgeCtrlCapNd = CtrlIdNd.ParentNode.SelectNodes("PageCtlCaption")
                    If PgeCtrlCapNd.Count > 0 Then
                        ' Only the first PageCtlCaption is changed, and the change is made in
                        ' xmlDoc itself, so the caller's document carries the new caption.
                        PgeCtrlCapNd.Item(0).InnerText = ResValue
                        chekCap = True
                    End If
                End If
            End If
            If chekCap Then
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
            Dim j, Len As Integer
            ' evOMSessionValue holds comma-separated key|value pairs; "A|1,B|2" sets Session("A")
            ' to "1" and Session("B") to "2".
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim StrArrVal() As String
                StrArrVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Len = StrArrVal.Length - 1
                For j = 0 To Len
                    If Not StrArrVal(j) = "" Then
                        Dim StrArrValSes(2) As String
                        StrArrValSes = FnSplit(StrArrVal(j), "|")
                        ' Empty entries, entries with no pipe and entries with an empty key are
                        ' skipped; text after a second pipe is ignored.
                        If Not StrArrValSes(0) = "" AndAlso StrArrValSes.Length > 1 Then
                            Session(StrArrValSes(0)) = StrArrValSes(1)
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
            ' The match is case-sensitive, and only "CBOELIGIBLE" triggers a refill, which reloads
            ' all five lookup dropdowns.
            Select Case CtlID
                Case "CBOELIGIBLE"
                    FnFillcombo(CBOEligible, "STELIGIBLE")
                    FnFillcombo(CBOTDSSECTION, "TDSSECTION")
                    FnFillcombo(CBOState, "STStateMst")
                    FnFillcombo(CBOAgentStatus, "SERVICE")
                    FnFillcombo(CBONatrserv, "STNATURE")
            End Select
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            ' On a normal pass a pending toolbar change whose first '#' field differs from the
            ' current action is moved into ViewState and the hidden field is cleared. On the
            ' error-message pass it is moved back only if its action matches ToolTxt. Example:
            ' hidden "M#x" with ToolTxt "A" is stored; later, with ToolTxt "M", it is restored.
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    Dim tlbr As String() = Split(HDNDynTlBrChange.Value, "#")
                    If Not tlbr(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A missing ViewState entry is Nothing, which equals "" under late binding, so
                ' this branch is skipped.
                If ViewState("DynTlBar") <> "" Then
                    Dim tlbr As String() = Split(ViewState("DynTlBar"), "#")
                    If tlbr(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dstemp As DataSet
            Dim intY, intCount As Int32
            Dim tempText As String = "<Select>"
            Dim tempValue As String = ""
            ' The timestamp is written to the dataset before serialization so the list request
            ' carries the current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dstemp = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")
            ' The current selection must be captured before Clear removes every item.
            If Not IsNothing(ctrlName.SelectedItem) Then
                tempText = ctrlName.SelectedItem.Text
                tempValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The "<Select>" item with an empty value always comes first.
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))
            If dstemp.Tables.Count > 0 Then
                With dstemp.Tables(0)
                    If .Rows.Count > 0 Then
                        intCount = .Rows.Count - 1
                        For intY = 0 To intCount
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value; a single-column result uses column 0 for both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(intY).Item(0), .Rows(intY).Item(1)))
                            Else
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(intY).Item(0), .Rows(intY).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The earlier value is selected again only if it still exists; when nothing was
            ' selected before, the empty value matches the "<Select>" item.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(tempValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(tempValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrArrVal() As String
            Dim j, Len As Integer
            ' After splitting on StrSeperator, fields 3 and 4 (counting from 0) are the branch and
            ' agent IDs, and field 2 is the action code.
            StrArrVal = Split(KeyWords, StrSeperator)
            Len = StrArrVal.Length - 1
            For j = 3 To Len
                Select Case j
                    Case 3
                        CType(TXTBrID, TextBox).Text = StrArrVal(3).ToString()
                    Case 4
                        CType(TXTAgentID, TextBox).Text = StrArrVal(4).ToString()

                End Select
            Next
            If StrArrVal.Length > 2 Then
                Select Case StrArrVal(2)
                    ' "C" is shown in ToolTxt but runs the "M" toolbar action, an empty code
                    ' becomes "Z", and any other code is both shown and run.
                    Case "C"
                        ToolTxt.Value = StrArrVal(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArrVal(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three fields, ToolTxt becomes "Z" and no toolbar action is run.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            ' ViewState("OprtnTagTemp") takes precedence over the evOprtnTag column. Only its
            ' first letter is kept, and "G" is mapped to "N", so "GX" stores "N" and "M1" stores
            ' "M".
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
            ' Screen type "V" always forces the "V" action; otherwise the action saved by
            ' FnAsgnSessionVar is restored, written to evOprtnTag and copied into the dataset.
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
            Dim strTmp() As String
            ' Page values must be copied into dsFlds before serialization, or the save would send
            ' stale data.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The reply array is expected to hold at least two elements; element 1 is parsed back
            ' into dsFlds and element 0 becomes the return value.
            strTmp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strTmp(0)
            ' Runs only after dsFlds has been refreshed from the reply.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            Dim strTmp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Same flow as the save, but through FnFetchFrmDB.
            strTmp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strTmp(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The request is built exactly as in FnRetValues, so what is fetched depends only on the state
    ''' of dsFlds and ColnEntVar at the time of the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim strTmp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTmp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strTmp(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Also identical to FnRetValues; the caller must set the dataset values that select history
    ''' rows before calling it.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim strTmp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTmp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strTmp(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch sequence; draft selection depends on the dataset contents at call time.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim strTmp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTmp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strTmp(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try
            Dim strTmp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Same flow as the save, but through FnDeleteFrmDB, so the deleted record is
            ' identified by the key values in dsFlds after FnAssignToDataset.
            strTmp = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strTmp(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
End Class
