' Keeps screen context for a page across postbacks and parent/child screen hand-offs, fills list
' controls from service data, and saves records. FnInitScrSessions packs the query-string values
' MID, SCR, MPT and ACR into the pipe-delimited HdnPageQryStrVal, and later methods use its second
' field, the screen id, to build Session keys. Session carries values between screens:
' FnAsgnSessionVar stores BrId and a one-letter parent action, FnRetSessionVar reads that action
' back into ToolTxt, and FnGetItAction with ProcRetKeyFldValFrmSes restores key fields and the
' toolbar action. The fill and save methods stamp evDateTime and then serialise ColnEntVar with
' dsFlds, so both must be loaded first. ViewState holds the child flag, the task-group script, the
' focus target and parked toolbar state between requests.
Imports TTDateWeb.CodeFile
Imports WELNONOFRW.FRW
Imports OM_CustInfo.OM_CustInfo
Imports System.Web.UI

Partial Public Class UL_CDSCRecon : Inherits System.Web.UI.Page

    'Declaration of Global Variables
    Dim StrRtnErrMsg, StrDetXmlSchema, StrScrType As String
    ''' <summary>
    ''' Shared dataset that every fill and save call serialises together with ColnEntVar, and that
    ''' FnSaveValues passes to FuncGetXMLString with the save reply.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Entity collections passed with dsFlds to FuncSetXMLString for every service request built
    ''' here.
    ''' </summary>
    Dim ColnEntVar() As Collection                  'Input XML Collection

    ''' <summary>
    ''' Set by FnVerifyChildPage and copied into ViewState, because the field itself starts afresh
    ''' on each request.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' Holds "MID|SCR|MPT|ACR" in the form so that values missing from the query string on a
    ''' postback can be recovered.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds "action#script"; the part before the first "#" is compared with ToolTxt by
    ''' FnRecModifyStatus.
    ''' </summary>
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TXTBrId As Global.TTtext.FRW.TTtext

#Region "Page Specific"
    ''' <summary>
    ''' Each of the four fields is handled separately: a non-empty query-string value wins,
    ''' otherwise the field at the same index (1 to 4) of the previous hidden value is kept. For
    ''' example, a first request with ?MID=5&amp;SCR=AB gives "5|AB||", and a later postback without
    ''' a query string rebuilds the same value.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is captured first because the next assignments overwrite the hidden
            ' field before the fallbacks read it.
            Dim StrPrvsVal As String = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else : HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrvsVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else : HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPrvsVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else : HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPrvsVal, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else : HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPrvsVal, 4)
            End If
            ' HdnStrTag is only replaced when the ACR field is non-empty; otherwise it keeps
            ' whatever it held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works and maps to "Y" or "N"; an
    ''' object without Checked raises at run time and the error is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else : Return "N"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only an exact, case-sensitive "Y" checks the control; "y", "" or any other value unchecks
    ''' it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else : Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The type name is trimmed and compared case-insensitively. DBNull becomes "" for String and 0
    ''' for the four numeric names. Then every line break anywhere in the value is removed and the
    ''' ends are trimmed, so " a" &amp; vbCrLf &amp; "b " returns "ab". Because Replace works on
    ''' strings, numeric values, including a null turned into 0, come back as strings such as "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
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
            strValue = Replace(strValue, vbNewLine, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    ' Function is added to find whether the page is inherited in the child page scenario.
    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD sets False, and exact "YES" or "NO" set True or False. Any other
            ' value leaves the field unchanged, but it is still written to ViewState.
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
    ''' Both Session entries must exist under the screen-id prefix, for example "ABPrntTlBarAXN" and
    ''' "ABCALLED" for screen "AB". The parent's toolbar action is written into evOprtnTag before
    ''' the CALLED string is parsed for key fields.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(StrScrId & "PrntTlBarAXN")), False)
                    'Call function to retrieve parent page key fields value
                    ProcRetKeyFldValFrmSes(CStr(Session(StrScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds one line of JavaScript per TBLOMTASK row that has a non-empty CTLID, such as
    ''' FnTaskGroupsProp('txtA','true','n','','','') for a row with CTLID txtA, ENABLE "True" and
    ''' VISIBLE "N". The flag columns are lowercased, but CTLID and FOCUSTOCTRL keep their case.
    ''' Rows with a blank CTLID are skipped completely, focus included. When several rows name a
    ''' focus control, the last one wins. If no row qualifies the result is Nothing, which the
    ''' caller's &lt;&gt; "" test treats like an empty string.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMTaskGrp As String
            Dim IntRowscount As Integer
            Dim IntCounter As Integer
            Dim StrDisableVal, StrClearVal, StrCtlID, StrVisibleVal, StrReadOnlyVal, StrRowHideVal, StrFocusToCtrl As String
            Dim dtrowXfrType As DataRow
            IntRowscount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For IntCounter = 0 To IntRowscount
                dtrowXfrType = dsFlds.Tables("TBLOMTASK").Rows(IntCounter)
                StrCtlID = ""
                StrCtlID = Trim(FnChkDBNull(dtrowXfrType("CTLID"), "String"))
                StrDisableVal = LCase(Trim(FnChkDBNull(dtrowXfrType("ENABLE"), "String")))
                StrVisibleVal = LCase(Trim(FnChkDBNull(dtrowXfrType("VISIBLE"), "String")))
                StrReadOnlyVal = LCase(Trim(FnChkDBNull(dtrowXfrType("READONLY"), "String")))
                StrRowHideVal = LCase(Trim(FnChkDBNull(dtrowXfrType("ROWHIDE"), "String")))
                StrClearVal = LCase(Trim(FnChkDBNull(dtrowXfrType("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(dtrowXfrType("FOCUSTOCTRL"), "String"))
                If StrCtlID <> "" Then
                    StrOMTaskGrp &= "FnTaskGroupsProp('" & StrCtlID & "','" & StrDisableVal & "','" & StrVisibleVal & "','" & StrReadOnlyVal & "','" & StrRowHideVal & "','" & StrClearVal & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
                dtrowXfrType = Nothing
            Next
            Return StrOMTaskGrp
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches save the script in ViewState. They differ only in the flag passed to
    ''' ProcRegStartOMTask, which is True when a startup script keyed "OMTask" is already registered
    ''' on the page.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTaskGrp As String
            'Call function to set the OM Class validations.
            StrOMTaskGrp = FnOMTaskGroupsProp(dsFlds)
            If StrOMTaskGrp <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrOMTaskGrp
                    ProcRegStartOMTask(StrOMTaskGrp, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGrp
                    ProcRegStartOMTask(StrOMTaskGrp, True)
                End If
                ' ViewState persists across postbacks, so a focus target stored on an earlier
                ' request is applied again here.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Looks for the DETAIL/Table node whose PageCtlName equals StrName and writes ResValue into
    ''' its first PageCtlCaption, changing xmlDoc in place. ResValue is returned only when that
    ''' write happened; otherwise strCaptn comes back unchanged. Because Nothing compares equal to
    ''' "" for strings, an empty ResValue also skips the write.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As Xml.XmlDocument, ByVal strCaptn As String, _
                                             ByVal StrName As String, ByVal ResValue As String) As String
        Dim objNodeList As Xml.XmlNodeList
        Dim blnAssigned As Boolean
        Dim objNode As Xml.XmlNode
        Try
            blnAssigned = False
            If ResValue <> Nothing Then
                objNode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(objNode) Then
                    objNodeList = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objNodeList.Count > 0 Then
                        objNodeList.Item(0).InnerText = ResValue
                        blnAssigned = True
                    End If
                End If
            End If
            If blnAssigned = True Then Return ResValue
            Return strCaptn
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs, so "K1|V1,K2|V2" sets
    ''' Session("K1") = "V1" and Session("K2") = "V2". Empty entries and empty keys are skipped, and
    ''' only the first two pieces are used: "K|V|X" stores "V".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim IntRowCnt, IntLoop As Integer
            Dim StrTmp() As String
            Dim StrSesVals() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrTmp = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                IntRowCnt = StrTmp.Length - 1
                For IntLoop = 0 To IntRowCnt
                    If StrTmp(IntLoop) <> "" Then
                        ' The ReDim is replaced by the Split result. An entry without a "|" is
                        ' skipped.
                        ReDim StrSesVals(2)
                        StrSesVals = FnSplit(StrTmp(IntLoop), "|")
                        If StrSesVals(0) <> "" AndAlso StrSesVals.Length > 1 Then
                            Session(StrSesVals(0)) = StrSesVals(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' A thin wrapper over the Visual Basic Split function, used so that split calls go through one
    ''' method.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    'Prog Name		:   FnCtlSpecTasks
    'Purpose		:   Function used to call control specific tasks.
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        ' Per-control work goes in Case branches; with none present, every id falls through
        ' without effect.
        Try
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function

    'Prog Name		:   FnRecModifyStatus
    'Purpose		:   Use to fire events on modification of record ie on select of dropdownlist, checkbox, etc
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        ' In the normal call, a pending "action#script" whose action differs from the current
        ' ToolTxt is parked in ViewState and the hidden field is cleared so the client does not
        ' apply it. On an error-message call, the parked value is put back only if its action now
        ' matches ToolTxt. For example, "E#..." is parked while ToolTxt is "M" and restored on an
        ' error call once ToolTxt is "E".
        Dim StrDynTlBrChange() As String
        Dim StrDynTlBrChangeTemp() As String
        Try
            If IsFrmErrMsg = False Then
                If Me.HdnDynTlBrChange.Value <> "" Then
                    StrDynTlBrChange = Split(Me.HdnDynTlBrChange.Value, "#")
                    If StrDynTlBrChange(0) <> Me.ToolTxt.Value Then
                        ViewState("DynTlBar") = Me.HdnDynTlBrChange.Value
                        Me.HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrDynTlBrChangeTemp = Split(ViewState("DynTlBar"), "#") 'Split value between action name and dynamic task script.
                    If StrDynTlBrChangeTemp(0) = Me.ToolTxt.Value Then
                        Me.HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    'Prog Name		:   FnSetToChkLst
    'Purpose		:   Use to set the value from database to checkboxlist
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As System.Web.UI.WebControls.CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As HtmlControls.HtmlInputHidden)
        ' The hidden control receives the raw string. The selection is then cleared, and each
        ' pipe-separated value ticks the first item whose Value matches it exactly and
        ' case-sensitively. For items A, B and C, "A|C" ticks A and C; unknown values are ignored
        ' and duplicates do no harm.
        Dim StrArrSelected() As String
        Dim IntLoopCntr1, IntLoopCntr2, IntSelLength, IntCtrlLength As Integer
        Try
            HdnCtrl.Value = SelectedItems
            StrArrSelected = Split(SelectedItems, "|")
            ChkLstCtrl.ClearSelection()
            IntSelLength = StrArrSelected.Length - 1
            IntCtrlLength = ChkLstCtrl.Items.Count - 1
            For IntLoopCntr1 = 0 To IntSelLength
                For IntLoopCntr2 = 0 To IntCtrlLength
                    If StrArrSelected(IntLoopCntr1) = ChkLstCtrl.Items(IntLoopCntr2).Value Then
                        ChkLstCtrl.Items(IntLoopCntr2).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch
            Throw
        End Try
    End Function

    'Prog Name		:   FnFillChkList
    'Purpose		:   Use to Fill the Checkboxlist Control
    Private Function FnFillChkList(ByVal ctrlName As System.Web.UI.WebControls.CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As HtmlControls.HtmlInputHidden)
        ' The current ticks are read before the list is rebuilt and reapplied afterwards, so they
        ' survive when their values still exist. Items are cleared only when the service returns
        ' at least one row, so an empty reply leaves the old list. With two or more columns,
        ' column 0 is the text and column 1 the value; with one column it serves as both.
        Dim dsData As DataSet
        Dim IntLoopCntr, IntLength As Integer
        Dim SelectedItems As String
        Try
            SelectedItems = ""
            'To call the getfromchklst function which will get the selected values from the checkboxlist
            SelectedItems = FnGetFromChkLst(ctrlName)
            ' The timestamp is refreshed before the request XML is built, so each service call
            ' carries the current time.
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            dsData = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            Dim DtTable As DataTable
            If dsData.Tables.Count > 0 Then
                DtTable = dsData.Tables(0)
                If DtTable.Rows.Count > 0 Then
                    ctrlName.Items.Clear()
                    IntLength = DtTable.Rows.Count - 1 'Specify Values Source in a function 
                    For IntLoopCntr = 0 To IntLength
                        If DtTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(DtTable.Rows(IntLoopCntr).Item(0), DtTable.Rows(IntLoopCntr).Item(1)))
                        Else : ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(DtTable.Rows(IntLoopCntr).Item(0), DtTable.Rows(IntLoopCntr).Item(0)))
                        End If
                    Next
                End If
                DtTable = Nothing
            End If
            ' When nothing was ticked, FnSetToChkLst is not called, so the hidden control keeps
            ' its old value.
            If SelectedItems <> "" Then
                FnSetToChkLst(ctrlName, SelectedItems, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function

    'Prog Name		:   FnFillcombo
    'Purpose		:   Use to Fill the DropDownlist Control
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        ' Unlike the checkbox list, the dropdown is always cleared and starts with a "<Select>"
        ' item whose value is "", even when the service returns no rows. The previously selected
        ' value is selected again if it still exists, and a previous placeholder selection maps
        ' back to the placeholder through the empty value.
        Dim dsData As DataSet
        Dim IntLoopCntr, IntLength As Integer
        Dim SelectedText As String = "<Select>"
        Dim SelectedItems As String = ""
        Try

            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            dsData = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            Dim DtTable As DataTable
            If Not IsNothing(ctrlName.SelectedItem) Then
                SelectedText = ctrlName.SelectedItem.Text
                SelectedItems = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))
            If dsData.Tables.Count > 0 Then
                DtTable = dsData.Tables(0)
                If DtTable.Rows.Count > 0 Then
                    IntLength = DtTable.Rows.Count - 1 'Specify Values Source in a function 
                    For IntLoopCntr = 0 To IntLength
                        If DtTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(DtTable.Rows(IntLoopCntr).Item(0), DtTable.Rows(IntLoopCntr).Item(1)))
                        Else : ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(DtTable.Rows(IntLoopCntr).Item(0), DtTable.Rows(IntLoopCntr).Item(0)))
                        End If
                    Next
                End If
                DtTable = Nothing
            End If
            Dim ItemToSelect As System.Web.UI.WebControls.ListItem = ctrlName.Items.FindByValue(FnChkDBNull(SelectedItems, "String"))
            If Not IsNothing(ItemToSelect) Then ItemToSelect.Selected = True
        Catch
            Throw
        End Try
    End Function
    '******* End of page specific functions

    'Prog Name		:   FnChangeAttrib
    'Purpose		:   Use to change the name of the passed xml string to Table.
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        ' Switches every column of the first table to element mapping, so attribute-style XML such
        ' as <Table a="1"/> is rewritten as <Table><a>1</a></Table>. GetXml returns the whole
        ' dataset. Blank or whitespace-only input returns "".
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim DtsGetValues As New DataSet
                DtsGetValues = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each DtCol As DataColumn In DtsGetValues.Tables(0).Columns
                    DtCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = DtsGetValues.Tables(0).DataSet.GetXml
            Else : HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

    'Prog Name		:   FnGetFromChkLst
    'Purpose		:   Use to Get the value from the checkboxlist
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As System.Web.UI.WebControls.CheckBoxList) As String
        ' Joins the Values of the ticked items with "|" in list order, the format FnSetToChkLst
        ' reads. Items A and C ticked give "A|C", and no ticks give "".
        Dim StrSelectedItems As String = ""
        Dim IntLoopCntr, IntLength As Integer

        Try
            IntLength = ChkLstCtrl.Items.Count - 1
            For IntLoopCntr = 0 To IntLength
                If ChkLstCtrl.Items(IntLoopCntr).Selected = True Then
                    If Trim(StrSelectedItems) = "" Then
                        StrSelectedItems = ChkLstCtrl.Items(IntLoopCntr).Value
                    Else
                        StrSelectedItems = Trim(StrSelectedItems) & "|" & ChkLstCtrl.Items(IntLoopCntr).Value
                    End If
                End If
            Next
            Return StrSelectedItems
        Catch
            Throw
        End Try
    End Function
    'Prog Name		:   ProcRetKeyFldValFrmSes
    'Purpose		:   Use to retrieve the value from session and assign it to key fields.
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        ' The CALLED string is split on StrSeperator. Field 3 fills TXTBrId, fields 4 and 5 are
        ' left without action, and field 2 is the action code. "C" puts "C" in ToolTxt but runs
        ' toolbar action "M", and an empty code runs "Z". With fewer than three fields, ToolTxt
        ' becomes "Z" and no toolbar action runs.
        Dim StrTmp() As String
        Dim IntLoop, IntRowCnt As Integer
        Dim strAction As String
        Try
            StrTmp = Split(KeyWords, StrSeperator)
            IntRowCnt = StrTmp.Length - 1
            For IntLoop = 3 To IntRowCnt
                Select Case IntLoop
                    Case 3
                        CType(TXTBrId, TTtext.FRW.TTtext).Text = StrTmp(3).ToString
                    Case 4
                    Case 5
                End Select
            Next
            If StrTmp.Length > 2 Then
                strAction = StrTmp(2)
                Select Case strAction
                    Case "C"
                        Me.ToolTxt.Value = StrTmp(2)
                        Call FnToolbarActions("M", True)
                    Case ""
                        Me.ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        Me.ToolTxt.Value = StrTmp(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                Me.ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores the branch id and the first letter of the operation tag, taken from
    ''' ViewState("OprtnTagTemp") when set and from evOprtnTag otherwise. "G" is mapped to "N", so
    ''' "GET" stores "N" and "MOD" stores "M"; an empty tag stores "".
    ''' </summary>
    Public Function FnAsgnSessionVar() As Object
        Try
            Session("BrId") = CType(TXTBrId, TTtext.FRW.TTtext).Text.ToString
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(CStr(ViewState("OprtnTagTemp")), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CStr(ViewState("OprtnTagTemp")), 1)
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
    ''' View-type screens are always forced to "V"; any other screen takes the action the parent
    ''' stored. The action is then written to evOprtnTag and pushed into the dataset.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else : ToolTxt.Value = CStr(Session("ParentPgAction"))
            End If
            Me.FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            Me.FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    'Prog Name		:   FnSaveValues
    'Purpose		:   This function saves the modified values in the database
    Function FnSaveValues()
        ' The order matters: controls are copied into the dataset, the timestamp is refreshed, and
        ' the XML is sent with blnAllowOverride. Element 1 of the reply is parsed back into
        ' ColnEntVar and dsFlds, with errors going to StrRtnErrMsg and the schema to
        ' StrDetXmlSchema. Element 0 is returned, and FnExecuteTask(False) runs last. A reply with
        ' fewer than two elements raises an index error, which is rethrown.
        Dim StrArrTemp() As String
        Try
            Me.FnAssignToDataset()

            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            StrArrTemp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(StrArrTemp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnSaveValues = StrArrTemp(0)
            Me.FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
