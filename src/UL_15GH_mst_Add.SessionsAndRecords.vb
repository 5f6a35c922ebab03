' Carries navigation values from screen to screen, converts check boxes and database nulls, fills
' drop-down lists, and wraps each save, fetch and delete request made through objOMan.
' FnInitScrSessions rebuilds HdnPageQryStrVal as four pipe-separated fields. FnGetItAction reads
' field 2 of that value as a prefix for session keys, so it depends on FnInitScrSessions having
' run first. Each data method calls FnAssignToDataset, stamps evDateTime, sends dsFlds serialized
' with ColnEntVar, hands element 1 of the reply back to FuncGetXMLString, returns element 0 and
' then calls FnExecuteTask. Session, ViewState and the hidden fields are the state these methods
' share.
Imports System.Data
Imports System.Data.SqlClient
Imports TTDBCom.FRW
Imports TTsec.FRW
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web.UI.WebControls.WebControl
Imports TTsecbroker.FRW
Imports TTexception.FRW.TTexp
Imports TTMessaging.Socket
Imports TTDateWeb.dateweb
Imports TTDeveloper.FRW
Imports TTConstant.FRW

Partial Public Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each field comes from the query string when it
    ''' is present, and otherwise from positions 1 to 4 of the value the hidden field held before
    ''' this call. Values therefore survive postbacks whose URL lacks them. For example, a previous
    ''' value A|B|C|D with only SCR=X in the URL gives A|X|C|D.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            '******** CAll this routine in the Pageload and carry all session info across the Screen ********* 
            '******** This function basically gets the Query String passed from a Screen and then builds the Query String to be sent to Other Screens ********* 
            Dim StrPrevVals As String
            ' The old value is copied before the field is overwritten below. Every fallback reads
            ' from this copy, not from the partly built new value.
            StrPrevVals = HdnPageQryStrVal.Value

            ' In VB a missing key (Nothing) compares equal to "", so both a missing and an empty
            ' query value take the fallback.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrevVals, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPrevVals, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPrevVals, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' ACR is the last field, so no trailing "|" is added.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPrevVals, 4)
            End If
            ' Field 4 is read back from the rebuilt value, so HdnStrTag gets ACR whether it came
            ' from the URL or from an earlier postback. An empty field leaves HdnStrTag as it was.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                'Populate TAGS value in case MASTER sends through Social MASTERS 
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The call is late-bound, so Ctrl must expose a Checked property. Checked returns "Y" and
    ''' anything else returns "N", which is the inverse of FnSetBlnValue.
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
    ''' Any value other than exactly "Y", including "" or Nothing, leaves the control unchecked.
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
    ''' For the String type name, DBNull becomes "". For the listed numeric type names it becomes 0.
    ''' The type name is matched ignoring case and surrounding spaces. Every value then loses its
    ''' line breaks and is trimmed, so the result is text even for numbers: a DBNull Int32 returns
    ''' "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) As Object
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
            ' vbCrLf is removed first, and the vbCr and vbLf passes then catch lone breaks. For
            ' example, A, CRLF, B, LF, C becomes ABC.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' A missing CHILD value or "NO" gives False, and "YES" gives True. Any other value leaves
    ''' IsChildPage unchanged. The result is kept in ViewState for later postbacks.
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
    ''' The screen id from field 2 prefixes both session keys. Only when both PrntTlBarAXN and
    ''' CALLED are set does the toolbar action go into evOprtnTag and the CALLED string get parsed
    ''' for key fields.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            'Populate Session Variable sent from Master
            If Not (Session(StrScrId & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(StrScrId & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", CStr(Session(StrScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(StrScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds client script text: one FnTaskGroupsProp call per TBLOMTASK row that has a CTLID,
    ''' each followed by a line break. The flag columns are lower-cased, while CTLID and FOCUSTOCTRL
    ''' keep their case. A row with an empty CTLID is skipped, including its focus column. If
    ''' several rows name a focus control, the last one stays in ViewState. With no qualifying row
    ''' the result is Nothing, which the caller's &lt;&gt; "" test treats as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMTaskGroup As String
            Dim i As Integer
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dtrOmtask As DataRow
                dtrOmtask = dsFlds.Tables("TBLOMTASK").Rows(i)
                Dim StrCtlID, StrCtlENABLE, strClearCtl, StrCtlVisible, StrCtlReadonly, StrCtlRowHide, StrFocusCtl As String
                StrCtlID = ""
                StrCtlID = Trim(FnChkDBNull(dtrOmtask("CTLID"), "String"))
                StrCtlENABLE = LCase(Trim(FnChkDBNull(dtrOmtask("ENABLE"), "String")))
                StrCtlVisible = LCase(Trim(FnChkDBNull(dtrOmtask("VISIBLE"), "String")))
                StrCtlReadonly = LCase(Trim(FnChkDBNull(dtrOmtask("READONLY"), "String")))
                StrCtlRowHide = LCase(Trim(FnChkDBNull(dtrOmtask("ROWHIDE"), "String")))
                strClearCtl = LCase(Trim(FnChkDBNull(dtrOmtask("CLEARCTL"), "String")))
                StrFocusCtl = Trim(FnChkDBNull(dtrOmtask("FOCUSTOCTRL"), "String"))
                If StrCtlID <> "" Then
                    ' For example, a row with CTLID TXTA, ENABLE Y, VISIBLE N and the other
                    ' columns empty gives FnTaskGroupsProp('TXTA','y','n','','','').
                    StrOMTaskGroup = StrOMTaskGroup & "FnTaskGroupsProp('" & StrCtlID & "','" & StrCtlENABLE & "','" & StrCtlVisible & "','" & StrCtlReadonly & "','" & StrCtlRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If StrFocusCtl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusCtl
                    End If
                End If
                dtrOmtask = Nothing
            Next
            Return StrOMTaskGroup
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores the script in ViewState and registers it. The second argument is True when a startup
    ''' script keyed OMTask is already registered. Focus is taken from ViewState, which can still
    ''' hold a control id from an earlier request when no row supplies one now.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTaskGroup As String
            StrOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If StrOMTaskGroup <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If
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
    ''' PageCtlCaption in xmlDoc. It returns ResValue only when that write happened, and strCaptn
    ''' otherwise. In VB "" equals Nothing, so an empty ResValue is treated as absent and nothing is
    ''' changed.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnVal As Boolean
        Dim nodeList As XmlNodeList
        Dim nodeSel As XmlNode
        Dim StrXPath As String
        Dim StrTempDoc As String
        Try
            blnVal = False
            If Not ResValue = Nothing Then
                StrXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                nodeSel = xmlDoc.SelectSingleNode(StrXPath)
                If Not IsNothing(nodeSel) Then
                    nodeList = nodeSel.ParentNode.SelectNodes("PageCtlCaption")
                    If nodeList.Count > 0 Then
                        nodeList.Item(0).InnerText = ResValue
                        blnVal = True
                    End If
                End If
            End If
            If blnVal Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads evOMSessionValue as comma-separated key|value pairs and writes each pair into Session.
    ''' For example, A|1,B|2 sets Session("A") to "1" and Session("B") to "2". Empty entries and
    ''' entries with an empty key are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Dim strSessVal As String
        Dim ArrRows() As String
        Dim ArrCols() As String
        Dim i As Integer
        Dim IntLen As Integer
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                ArrRows = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                IntLen = ArrRows.Length - 1
                For i = 0 To IntLen
                    If Not ArrRows(i) = "" Then
                        ReDim ArrCols(2)
                        ' Split replaces the array from the ReDim. An entry without a "|" is
                        ' skipped. Text after a second "|" is dropped.
                        ArrCols = FnSplit(ArrRows(i), "|")
                        If Not ArrCols(0) = "" AndAlso ArrCols.Length > 1 Then
                            Session(ArrCols(0)) = ArrCols(1)
                        End If
                    End If
                Next i
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' A thin wrapper over the VB Split function. An empty Value gives a one-element array holding
    ''' "", so callers still get index 0.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Dim ArrRows() As String
        Try
            ArrRows = Split(Value, Splitter)
            Return ArrRows
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only CtlID exactly equal to CBOELIGIBLE does anything. It refills the five lists, each with
    ''' its own purpose code.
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
    ''' Moves a pending toolbar change, whose text starts with a mode before "#", between
    ''' HDNDynTlBrChange and ViewState. In the normal path, a change whose mode differs from ToolTxt
    ''' is parked in ViewState and the field is cleared. In the error path, a parked change whose
    ''' mode matches ToolTxt is moved back. For example, M#... with ToolTxt Z is parked, and a later
    ''' error call with ToolTxt M restores it.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrArrVals() As String
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    StrArrVals = Split(HDNDynTlBrChange.Value, "#")
                    If StrArrVals(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrArrVals = Split(ViewState("DynTlBar"), "#")
                    If StrArrVals(0) = ToolTxt.Value Then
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
    ''' Stamps evDateTime, fetches the rows for strPurpose through objOMan, and rebuilds the list
    ''' with &lt;Select&gt; (value "") first. A table with two or more columns gives text from
    ''' column 0 and value from column 1. A single-column table uses column 0 for both. The current
    ''' selection is read before Clear so it can be restored.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim intLen As Integer
            Dim strName As String = "<Select>"
            Dim strCodeVal As String = ""
            Dim DsList As DataSet
            Dim dtmTab As DataTable
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            DsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strName = ctrlName.SelectedItem.Text
                strCodeVal = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If DsList.Tables.Count > 0 Then
                dtmTab = DsList.Tables(0)

                If dtmTab.Rows.Count > 0 Then
                    For intLen = 0 To dtmTab.Rows.Count - 1
                        If dtmTab.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtmTab.Rows(intLen)(0), dtmTab.Rows(intLen)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtmTab.Rows(intLen)(0), dtmTab.Rows(intLen)(0)))
                        End If
                    Next
                End If
                dtmTab = Nothing
            End If
            ' The earlier selection is restored only when it is still in the refreshed list.
            ' FindByValue returns Nothing otherwise. With no earlier selection the
            ' value is "", which matches the placeholder added above.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strCodeVal, "String"))) Then
                ctrlName.Items.FindByValue(FnChkDBNull(strCodeVal, "String")).Selected = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits KeyWords on StrSeperator. Element 2 is the toolbar mode, element 3 fills TXTBrID and
    ''' element 4 fills TXTAcct, and later elements are ignored. The text boxes are filled before
    ''' the toolbar action runs. Mode C is shown as C but runs as M, and an empty mode becomes Z.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim ArrStr() As String
        Dim IntLen As Integer
        Dim intCount As Integer
        Dim StrToolbarVal As String
        Try
            ArrStr = Split(KeyWords, StrSeperator)
            IntLen = ArrStr.Length - 1
            ' Starting at 3 skips elements 0 and 1. With fewer than four elements the loop body
            ' never runs.
            For intCount = 3 To IntLen
                Select Case intCount
                    'Script Specific Variable Seperated by a Seperator

                    Case 3
                        CType(TXTBrID, TextBox).Text = ArrStr(3).ToString

                    Case 4
                        CType(TXTAcct, TextBox).Text = ArrStr(4).ToString


                End Select
            Next intCount
            If ArrStr.Length > 2 Then
                StrToolbarVal = ArrStr(2)
                Select Case StrToolbarVal
                    Case "C"
                        ToolTxt.Value = ArrStr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ArrStr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A list with fewer than three elements sets mode "Z" without running any toolbar actions.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores the first character of the operation tag in Session("ParentPgAction"), taking
    ''' ViewState("OprtnTagTemp") before evOprtnTag. A tag starting with G is stored as N.
    ''' FnRetSessionVar reads the value back.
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
    ''' Screen type V always forces V. Otherwise ToolTxt comes back from Session("ParentPgAction").
    ''' The mode is copied into evOprtnTag before FnAssignToDataset runs.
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
    ''' FnAssignToDataset and the evDateTime stamp must come before serialization so that the
    ''' request carries them. Element 1 of the reply goes to FuncGetXMLString together with dsFlds
    ''' and the error and schema variables. Element 0 becomes the return value, and
    ''' FnExecuteTask(False) runs last.
    ''' </summary>
    Public Function FnSaveValues()
        Dim StrArrValues() As String

        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArrValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrArrValues(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same sequence as FnSaveValues but calls FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim StrArrValues() As String
        Dim Commit As Boolean
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrArrValues(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical code to FnRetValues, so the request differs only by what dsFlds and ColnEntVar
    ''' hold when this is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim StrArrValues() As String
        Dim Commit As Boolean
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrArrValues(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same FnFetchFrmDB sequence as FnRetValues and FnGetUnauthorised.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim StrArrValues() As String
        Dim Commit As Boolean
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrArrValues(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same FnFetchFrmDB sequence again, and it returns element 0 of the reply.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim StrArrValues() As String
        Dim Commit As Boolean
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrArrValues(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same sequence but calls FnDeleteFrmDB. The reply is handled exactly as in the
    ''' fetch methods.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim StrArrValues() As String
        Dim Commit As Boolean
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArrValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrArrValues(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
End Class
