' Supports an account-entry page by moving values between its controls, the session, view state
' and the dsFlds dataset, and by wrapping back-end calls on objOMan. Save, fetch and delete follow
' one sequence: FnAssignToDataset, stamp evDateTime, serialize dsFlds and ColnEntVar to XML, call
' objOMan, then parse element 1 of the reply back into dsFlds and return element 0. Key fields and
' the toolbar action travel between pages through the session: FnAsgnSessionVar writes
' ParentPgAction, FnRetSessionVar reads it back with BrId and CusId and replays the action.
' FnGetOMTaskGroup turns TBLOMTASK rows into one client script of per-control settings, and
' FnFillcombo rebuilds drop-downs from back-end lists.
Imports System.Collections.Specialized.NameValueCollection
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles return value of check box
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        ' Ctrl is untyped, so Checked is resolved at run time; a checked box gives "Y", an
        ' unchecked one "N", and an object without Checked raises an error that is rethrown.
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

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact "Y" checks the box; "y", "" or Nothing clear it, so this is the
            ' inverse of FnRtnBlnValue only for its own "Y"/"N" output.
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
    ''' this function is to check dbnull on all datatypes
    ''' </summary>
    ''' <param name="strValue">value to be checked</param>
    ''' <param name="StrType">Datatype to be checked</param>
    ''' <returns>returns blank value incase of null</returns>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' StrType is matched after trimming and upper-casing, so " string " works; a DBNull of
            ' a type not listed here is not replaced.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    ' A null numeric becomes 0, which Replace then turns into the string "0", so
                    ' callers get "0" rather than a number.
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' All carriage returns and line feeds are removed before trimming, e.g. " ab" & vbCrLf
            ' & "c " becomes "abc".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            ' With no CHILD parameter the page is not a child; "YES" and "NO" set the flag, and
            ' any other value leaves IsChildPage unchanged.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ' Kept in view state so later postbacks still know the page mode after the query
            ' string is gone.
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            ' The session keys below are prefixed with this screen id.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                ' Both the parent toolbar action and the CALLED key string must be present; then
                ' the operation tag takes the parent action and ProcRetKeyFldValFrmSes restores
                ' key fields and the toolbar state.
                If Session(StrScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            'Process All the Groups
            Dim IntLoop As Integer
            Dim IntRowCnt As Integer
            ' An empty table gives -1, the loop does not run and the function returns Nothing,
            ' which FnGetOMTaskGroup treats as "" and registers no script.
            IntRowCnt = dsFlds.Tables("TBLOMTASK").Rows.Count - 1

            For IntLoop = 0 To IntRowCnt
                Dim objTblDataRow As DataRow
                Dim StrOMTaskGroup As String
                Dim StrCtlId As String
                Dim StrClearCtl As String, StrFocusToCtrl As String
                Dim StrEnableCtl As String, StrReadOnlyCtl As String, StrVisbleCtl As String
                Dim StrRowHideCtl As String

                objTblDataRow = dsFlds.Tables("TBLOMTASK").Rows(IntLoop)
                StrCtlId = ""

                StrCtlId = Trim(FnChkDBNull(objTblDataRow.Item("CTLID"), "String"))
                ' The flag columns are lower-cased, while CTLID and FOCUSTOCTRL keep their case
                ' because they name controls.
                StrEnableCtl = LCase(Trim(FnChkDBNull(objTblDataRow.Item("ENABLE"), "String")))
                StrVisbleCtl = LCase(Trim(FnChkDBNull(objTblDataRow.Item("VISIBLE"), "String")))
                StrReadOnlyCtl = LCase(Trim(FnChkDBNull(objTblDataRow.Item("READONLY"), "String")))
                StrRowHideCtl = LCase(Trim(FnChkDBNull(objTblDataRow.Item("ROWHIDE"), "String")))
                StrClearCtl = LCase(Trim(FnChkDBNull(objTblDataRow.Item("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(CStr(FnChkDBNull(objTblDataRow.Item("FOCUSTOCTRL"), "String")))
                If StrCtlId <> "" Then
                    ' Rows without a control id are skipped; e.g. CTLID "TXTAcctNo", ENABLE
                    ' "True", the rest null, appends
                    ' FnTaskGroupsProp('TXTAcctNo','true','','','','') and a line break.
                    FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & StrCtlId & "','" & StrEnableCtl & "','" & StrVisbleCtl & "','" & StrReadOnlyCtl & "','" & StrRowHideCtl & "','" & StrClearCtl & "')" & vbCrLf
                    ' If several rows name a focus control, each call overwrites the view-state
                    ' value, so the last such row wins.
                    If StrFocusToCtrl <> "" Then
                        Me.ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)
                    End If
                End If
                objTblDataRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTaskGroup As String
            StrOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            ' Both branches keep the script in view state and hand it to ProcRegStartOMTask; the
            ' second argument is True only when a startup script under "OMTask" is already
            ' registered.
            If StrOMTaskGroup <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    Me.ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    Me.ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim xmlNdList As System.Xml.XmlNodeList
            Dim xmlNd As System.Xml.XmlNode
            Dim strXPath As String
            Dim blnFound As Boolean = False

            ' In VB an empty string equals Nothing, so an empty ResValue also leaves the document
            ' untouched.
            If Not ResValue = Nothing Then
                ' Finds the DETAIL/Table element whose PageCtlName equals StrName and writes
                ' ResValue into its first PageCtlCaption child; e.g. StrName "LBLAcctNo", ResValue
                ' "Account No" updates that caption and returns "Account No".
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strXPath)

                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            ' When no matching node or caption exists, the document is unchanged and the caller's
            ' caption is returned.
            If blnFound Then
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
                Dim arrCount As Integer
                Dim i As Integer
                Dim Aryval() As String
                Dim ArraySessionKeyVal() As String
                Dim TempAry() As String

                ' evOMSessionValue is a comma-separated list of key|value pairs;
                ' "BrId|001,CusId|C9" sets Session("BrId") = "001" and Session("CusId") = "C9".
                Aryval = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

                arrCount = Aryval.Length - 1

                For i = 0 To arrCount
                    If Aryval(i) <> "" Then
                        ReDim ArraySessionKeyVal(2)
                        ArraySessionKeyVal = FnSplit(Aryval(i), "|")
                        ' An entry with no "|" or an empty key is ignored, and anything after a
                        ' second "|" is dropped.
                        If ArraySessionKeyVal(0) <> "" AndAlso ArraySessionKeyVal.Length > 1 Then
                            Session(ArraySessionKeyVal(0)) = ArraySessionKeyVal(1)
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

            ' VB Split returns a one-element array holding "" for an empty input, which is why
            ' callers test each element for "".
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Only CBOAcctType has a task: it is refilled from the "BAcct" list; other ids do
            ' nothing.
            Select Case CtlID
                Case "CBOAcctType"
                    FnFillcombo(CBOAcctType, "BAcct")
            End Select

        Catch
            Throw
        End Try
    End Function
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim ArrTemp() As String

            ' The first "#" part of the toolbar-change value is compared with the current action
            ' in ToolTxt.
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    ArrTemp = Split(HdnDynTlBrChange.Value, "#")
                    ' On a normal call a change for a different action is parked in view state and
                    ' the hidden field cleared; e.g. "U#..." while ToolTxt is "M" is parked.
                    If ArrTemp(0) <> ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else ' End If For "If IsFrmErrMsg = False Then" 
                If Me.ViewState("DynTlBar") <> "" Then
                    ArrTemp = Split(Me.ViewState("DynTlBar"), "#")
                    ' On the error-message path a parked change whose action matches the current
                    ' one is put back into the hidden field and the parked copy cleared.
                    If ArrTemp(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If ' End If For "If IsFrmErrMsg = False Then" Else Part
        Catch
            Throw
        End Try
    End Function
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsList As DataSet, rowcnt As Integer, intMaxRow As Integer
            Dim StrSelectedText As String = "<Select>", StrSelectedValue As String = ""

            ' The timestamp goes into the dataset before it is serialized for the list request.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is remembered before Items.Clear so it can be restored below.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelectedText = ctrlName.SelectedItem.Text
                StrSelectedValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' A "<Select>" entry with value "" is always first, so an empty or missing list still
            ' leaves one item.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                Dim dtList As DataTable
                dtList = dsList.Tables(0)
                If dtList.Rows.Count > 0 Then
                    intMaxRow = dtList.Rows.Count - 1
                    For rowcnt = 0 To intMaxRow
                        ' With two or more columns the first is the text and the second the value;
                        ' with one column the first serves as both.
                        If dtList.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtList.Rows(rowcnt).Item(0), dtList.Rows(rowcnt).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtList.Rows(rowcnt).Item(0), dtList.Rows(rowcnt).Item(0)))
                        End If
                    Next
                End If
                dtList = Nothing
            End If
            ' The previous value is reselected only if the new list still contains it; otherwise
            ' "<Select>", being first, is shown.
            Dim ItmPrevSel As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(StrSelectedValue, "String"))
            If Not IsNothing(ItmPrevSel) Then ItmPrevSel.Selected = True
        Catch
            Throw
        End Try
    End Function
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim ArrCount As Integer
            Dim i As Integer
            Dim arrKeyWords() As String

            ' Part 2 is the toolbar action, part 3 the branch id and part 4 the customer id; the
            ' loop starts at 3 so only parts that exist are copied.
            arrKeyWords = Split(KeyWords, StrSeperator)
            ArrCount = arrKeyWords.Length - 1
            For i = 3 To ArrCount
                Select Case i
                    Case 3
                        TXTBrId.Text = arrKeyWords(3).ToString
                    Case 4
                        TXTCusId.Text = arrKeyWords(4).ToString
                End Select
            Next i
            If arrKeyWords.Length > 2 Then
                ' E.g. parts x, y, U, 001, C9 set the ids to "001" and "C9" and run action "U";
                ' "C" is shown as "C" but runs "M", and "" becomes "Z".
                Select Case arrKeyWords(2)
                    Case "C"
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts the action is set to "Z" without calling
                ' FnToolbarActions.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnAsgnSessionVar()
        Try
            Session("AcctNo") = TXTAcctNo.Text.ToString
            ' The parent action is the first character of OprtnTagTemp when present, else of the
            ' current operation tag; e.g. "UPD" gives "U", and "G" is stored as "N".
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"  'If G then 1st time should be "N" for new record for SET action.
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
            Dim StrOrdeNo As String
            Dim dsOrderDtls As DataSet, StrRefDesctiption As String, StrMode As String
            ' Restores what the parent page put in the session, then refreshes dsFlds so the
            ' action below sees these values.
            TXTBrId.Text = Session("BrId")
            TXTCusId.Text = Session("CusId")
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()


            Dim strGHUtoUpd As String
            Select Case ToolTxt.Value
                Case "G"  'Reset Control, bring all the Add page Ready for Initiate
                    FnGHUToolBarAction("G", False)
                ' "H" marks key and non-key fields as not to be cleared, shows the non-key fields
                ' and enables the buttons without calling FnToolbarActions.
                Case "H"
                    Me.ViewState("ClrKeyFlds") = False
                    Me.ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"  'Update
                    Dim Arrstr(2) As String
                    Dim MenuId As String
                    Dim StrKeyFields As String
                    MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    StrKeyFields = TXTBrId.Text & "|" & TXTCusId.Text
                    ' The lookup key is branch id and customer id joined by "|"; a first element
                    ' of "-1" means element 1 is stored as the record id, otherwise the id becomes
                    ' "-1" and IsFromPostBack is set.
                    Arrstr = FnGetUnAuthorizedId(MenuId, StrKeyFields)
                    If Arrstr(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = Arrstr(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        Me.ViewState("IsFromPostBack") = True
                    End If
                    FnToolbarActions(ToolTxt.Value, True)
                Case Else
                    FnToolbarActions(ToolTxt.Value, True)
            End Select
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues() As Object
        Try
            Dim ArrTemp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' FnSetToDB returns at least two strings: element 1 is reply XML parsed back into
            ' ColnEntVar and dsFlds, element 0 is handed to the caller.
            ArrTemp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return ArrTemp(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues but through FnFetchFrmDB, so dsFlds holds the fetched record
    ''' afterwards.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim ArrTemp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrTemp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return (ArrTemp(0))
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same steps and the same FnFetchFrmDB call as FnRetValues; nothing in this body marks the
    ''' fetch as an unauthorised-record one.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim ArrTemp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrTemp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return (ArrTemp(0))
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same body as FnRetValues; nothing here sets up a history fetch beyond what is already in
    ''' dsFlds and ColnEntVar.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim ArrTemp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ArrTemp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return (ArrTemp(0))
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same body as FnRetValues; nothing here sets up a draft fetch beyond what is already in
    ''' dsFlds and ColnEntVar.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim ArrTemp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ArrTemp = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return (ArrTemp(0))
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues but through FnDeleteFrmDB; element 0 of the reply is returned
    ''' and element 1 is parsed back into dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim ArrTemp() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ArrTemp = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return (ArrTemp(0))
        Catch
            Throw
        End Try
    End Function


End Class
