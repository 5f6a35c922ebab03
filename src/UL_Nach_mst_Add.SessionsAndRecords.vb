' Code-behind helpers for one ASP.NET page that keep screen state across requests, map rows and
' DataSet values onto controls, and wrap calls to the objOMan back end. Screen identity is kept in
' HdnPageQryStrVal as "|"-separated values, and that value keys the Session entries read by
' FnGetItAction. Every back-end wrapper runs the same sequence: FnAssignToDataset fills dsFlds,
' evDateTime is stamped, dsFlds is serialized through objXmlMsg and sent, the reply's second
' element is parsed back into dsFlds, and the first element is returned. ViewState carries the
' task-group script, the focus target and the parked toolbar change between postbacks.
Imports System.Data
Imports System.Xml
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Math
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_Loans
Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four values in the order MID, SCR, MPT, ACR. A non-empty
    ''' query-string value wins; otherwise the value FnRetPageHdnVal gives for that position of the
    ''' previous hidden value is kept, so the state survives postbacks that have no query string.
    ''' Example: MID=7, SCR=X1, MPT=M, ACR=T gives "7|X1|M|T".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is copied first because the field is overwritten piece by piece below,
            ' and every fallback must read the untouched earlier value.
            Dim strVal As String = HdnPageQryStrVal.Value
            If Not (Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strVal, 1) & "|"
            End If
            If Not (Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strVal, 2) & "|"
            End If
            If Not (Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strVal, 3) & "|"
            End If
            If Not (Request.QueryString("ACR") = "") Then
                ' The last value gets no trailing "|", so the field holds three separators unless
                ' a query-string value itself contains "|".
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strVal, 4)
            End If
            ' HdnStrTag changes only when the fourth value is non-empty; otherwise it keeps
            ' whatever it held before.
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads Checked late-bound, so any control with a Checked property works. True gives "Y",
    ''' false gives "N", and an object without Checked raises at run time.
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
    ''' Only the exact text "Y" checks the control; "y", "" and Nothing all uncheck it.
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
    ''' DBNull becomes "" for "String" and 0 for the four numeric type names, which are matched
    ''' after trimming and ignoring case. Every result then has its line breaks removed and is
    ''' trimmed, so even a numeric 0 comes back as the text "0". Example: " A" &amp; CRLF &amp; "B "
    ''' returns "AB".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        'For Checking the Db null Value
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
            ' CRLF pairs are removed first, then any lone CR or LF, so no line break of either
            ' kind survives.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' If CHILD is missing the page is not a child page, "YES" makes it one and "NO" does not; any
    ''' other value leaves IsChildPage unchanged. The flag is copied into ViewState so it survives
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
    ''' Session keys are prefixed with the screen id, the second value in HdnPageQryStrVal. Both
    ''' entries must exist. The parent's toolbar action goes into evOprtnTag before
    ''' ProcRetKeyFldValFrmSes sets the key fields and runs the toolbar action.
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

    ''' <summary>
    ''' Turns each TBLOMTASK row that has a non-empty CTLID into one client script call ending in
    ''' CRLF. The five flags are lowercased, while the control id keeps its case. Example:
    ''' CTLID=TXTAcct, ENABLE=N, VISIBLE=Y, READONLY=N, ROWHIDE=N, CLEARCTL=Y gives
    ''' FnTaskGroupsProp('TXTAcct','n','y','n','n','y'). With no usable rows the result stays
    ''' Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim StrRetValue As String
        Dim i As Integer
        Dim ctlId As String
        Dim enableFlag As String
        Dim visibleFlag As String
        Dim readOnlyFlg As String
        Dim rowhide As String
        Dim strClearCtrl As String
        Dim strFocusCtrl As String
        Try
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                ctlId = ""
                ctlId = Trim(FnChkDBNull(dr("CTLID"), "String"))
                enableFlag = Trim(LCase(FnChkDBNull(dr("ENABLE"), "String")))
                visibleFlag = Trim(LCase(FnChkDBNull(dr("VISIBLE"), "String")))
                readOnlyFlg = Trim(LCase(FnChkDBNull(dr("READONLY"), "String")))
                rowhide = Trim(LCase(FnChkDBNull(dr("ROWHIDE"), "String")))
                strClearCtrl = Trim(LCase(FnChkDBNull(dr("CLEARCTL"), "String")))
                strFocusCtrl = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                If Not (ctlId = "") Then
                    StrRetValue &= "FnTaskGroupsProp('" & ctlId & "','" & enableFlag & "','" & visibleFlag & "','" & readOnlyFlg & "','" & rowhide & "','" & strClearCtrl & "')" & vbCrLf
                    ' When several rows name a focus control, the last non-empty one wins.
                    If Not (strFocusCtrl = "") Then
                        ViewState("FocusToCtrl") = strFocusCtrl
                    End If
                End If
                dr = Nothing
            Next
            Return StrRetValue

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is stored in ViewState("OMTaskGroup") in both branches. The only difference is
    ''' the flag passed to ProcRegStartOMTask, which is True when an "OMTask" startup script is
    ''' already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strscript As String
            strscript = FnOMTaskGroupsProp(dsFlds)
            ' In VB a Nothing string equals "", so a table with no usable rows registers nothing
            ' and sets no focus.
            If Not (strscript = "") Then
                If Not (IsStartupScriptRegistered("OMTask")) Then
                    ViewState("OMTaskGroup") = strscript
                    ProcRegStartOMTask(strscript, False)
                Else
                    ViewState("OMTaskGroup") = strscript
                    ProcRegStartOMTask(strscript, True)
                End If
                ' FocusToCtrl lives in ViewState, so a focus target stored on an earlier request
                ' is applied again here if this run stores none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When ResValue is non-empty, this finds the first DETAIL/Table whose PageCtlName equals
    ''' StrName and overwrites its first PageCtlCaption in xmlDoc. It returns ResValue only if that
    ''' node existed; otherwise strCaptn comes back unchanged. An empty ResValue equals Nothing in
    ''' VB, so it also falls back.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim ChkcapFlg As Boolean = False
            If Not (ResValue = Nothing) Then
                Dim CtrlIdNd As XmlNode
                Dim PgeCtrlCapNd As XmlNodeList
                Dim StrXpath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                CtrlIdNd = xmlDoc.SelectSingleNode(StrXpath)
                If Not IsNothing(CtrlIdNd) Then
                    PgeCtrlCapNd = CtrlIdNd.ParentNode.SelectNodes("PageCtlCaption")
                    If PgeCtrlCapNd.Count > 0 Then
                        PgeCtrlCapNd.Item(0).InnerText = ResValue
                        ChkcapFlg = True
                    End If
                End If
            End If
            If ChkcapFlg = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Dim StrSess() As String
        Dim StrSessId() As String
        Dim i As Integer
        Dim Cntr As Integer
        Try
            ' evOMSessionValue holds comma-separated "key|value" pairs. Empty entries, such as one
            ' left by a trailing comma, are skipped.
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                StrSess = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Cntr = StrSess.Length - 1
                For i = 0 To Cntr
                    If Not StrSess(i) = "" Then
                        ReDim StrSessId(2)
                        ' Split replaces the ReDim array. An entry without "|" is skipped, and
                        ' text after a second "|" is dropped. Example:
                        ' "BR|001,AC|123" sets Session("BR")="001" and Session("AC")="123".
                        StrSessId = FnSplit(StrSess(i), "|")
                        If Not StrSessId(0) = "" AndAlso StrSessId.Length > 1 Then
                            Session(StrSessId(0)) = StrSessId(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A plain wrapper over VB Split. An empty or Nothing Value yields a one-element array holding
    ''' "", not an empty array, so callers indexing element 0 do not fail.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact, case-sensitive id "CBOELIGIBLE" does anything: it refills five dropdowns,
    ''' each from its own list purpose. Any other id is ignored.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOELIGIBLE"
                    FnFillcombo(CBOEligible, "STELIGIBLE")
                    FnFillcombo(CBOTDSSECTION, "TDSSECTION")
                    FnFillcombo(CBOActype, "STActype")
                    FnFillcombo(CBOAgentStatus, "SERVICE")
                    FnFillcombo(CBONatrserv, "STNATURE")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' HDNDynTlBrChange holds "action#..." text. On a normal call, a change whose action differs
    ''' from the current ToolTxt is parked in ViewState and the hidden field is cleared. On the
    ''' error-message path it is restored once ToolTxt matches again. Example: "M#..." with ToolTxt
    ''' "V" is parked, then restored after an error while ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    Dim StrVal() As String = Split(HDNDynTlBrChange.Value, "#")
                    If Not StrVal(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A missing ViewState entry is Nothing, which VB treats as equal to "", so nothing
                ' is restored.
                If ViewState("DynTlBar") <> "" Then
                    Dim StrVal() As String = Split(ViewState("DynTlBar"), "#")
                    If StrVal(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The request carries a fresh evDateTime and the serialized dsFlds, and objOMan returns the
    ''' list for strPurpose as XML. The list is rebuilt with a leading "&lt;Select&gt;" item whose
    ''' value is "".
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrtxtValue As String = "<Select>"
            Dim StrtxtID As String = ""
            Dim dsCombo As DataSet
            Dim i As Integer
            Dim Cntr As Integer

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsCombo = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrtxtValue = ctrlName.SelectedItem.Text
                StrtxtID = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If (dsCombo.Tables.Count > 0) Then
                Dim dt As DataTable
                dt = dsCombo.Tables(0)
                If dt.Rows.Count > 0 Then
                    Cntr = dt.Rows.Count - 1
                    For i = 0 To Cntr
                        ' Two or more columns give text from column 0 and value from column 1; a
                        ' single column serves as both.
                        If dt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem((dt.Rows(i)(0)), (dt.Rows(i)(1))))
                        Else
                            ctrlName.Items.Add(New ListItem((dt.Rows(i)(0)), (dt.Rows(i)(0))))
                        End If
                    Next
                End If
                dt = Nothing
            End If
            ' The earlier selection is restored by value after the refill. The first item's value
            ' is "", so with no earlier selection the "<Select>" item is chosen. If the earlier
            ' value is not in the new list, FindByValue returns Nothing and nothing is selected again.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrtxtID, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrtxtID, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Segments 3 and 4 of KeyWords fill the branch box and both account boxes; missing segments
    ''' leave those boxes untouched. Segment 2 is the action. Example: segments [a, b, C, 01, 99]
    ''' set TXTBrID "01", both account boxes "99", ToolTxt "C", and run FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyWords() As String
            StrKeyWords = Split(KeyWords, StrSeperator)
            Dim Cntr As Integer = StrKeyWords.Length - 1
            Dim i As Integer
            ' Only positions 3 and 4 are matched, so any later segments are ignored.
            For i = 3 To Cntr
                Select Case i
                    Case 3
                        TXTBrID.Text = StrKeyWords(3).ToString
                    Case 4
                        TXTAcct.Text = StrKeyWords(4).ToString
                        TXTNACAcct.Text = StrKeyWords(4).ToString
                End Select
            Next
            If StrKeyWords.Length > 2 Then
                Dim StrTempVal As String = StrKeyWords(2)
                Select Case StrTempVal
                    ' "C" is kept in ToolTxt, but the toolbar runs as "M".
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' Fewer than three segments set "Z" without calling FnToolbarActions.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the first letter of the pending operation tag, or of evOprtnTag when none is pending,
    ''' as the parent page action, with "G" mapped to "N". Examples: "GX" gives "N" and "M1" gives
    ''' "M". An empty pending tag counts as none.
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
    ''' Reverses FnAsgnSessionVar. A view-type screen (StrScrType "V") is forced to "V"; any other
    ''' screen takes ParentPgAction from Session. ToolTxt is set before evOprtnTag and
    ''' FnAssignToDataset read it.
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
    ''' FnAssignToDataset must run first so dsFlds carries the current control values before it is
    ''' serialized. The reply array needs at least two elements: element 1 is parsed back into
    ''' dsFlds, and its errors go into StrRtnErrMsg. Element 0 is the return value, and
    ''' FnExecuteTask(False) runs last on the refreshed data.
    ''' </summary>
    Public Function FnSaveValues()
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues but through FnFetchFrmDB, so dsFlds is refreshed from the
    ''' reply.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same body as FnRetValues; the result differs only by what dsFlds holds when it is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same body as FnRetValues; the result differs only by what dsFlds holds when it is called.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same body as FnRetValues; the result differs only by what dsFlds holds when it is called.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues but through FnDeleteFrmDB; the reply still replaces the
    ''' contents of dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
