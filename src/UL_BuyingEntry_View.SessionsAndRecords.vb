' Keeps this page's context across postbacks in a pipe-separated hidden field and in view state,
' and moves toolbar mode and parent action between the query string, session and the toolbar
' field. FnInitScrSessions must run before FnGetItAction, which reads the screen id as the second
' part of that field. Per-control show, enable and clear rules in the TBLOMTASK table become one
' client script that is registered once per request. Each save, fetch or delete first syncs the
' page into dsFlds with FnAssignToDataset and stamps evDateTime. It then sends objXmlMsg's
' serialization of ColnEntVar and dsFlds to objOMan and parses the reply back into them.
Imports System.Data
Imports System.Web
Imports System.Xml
Imports WELNONOFRW.clsFRWCommonMethods
Imports WELNONOFRW.FRW
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Partial Public Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page


#Region " Function To Initialise Scr Sessions"
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four parts, MID|SCR|MPT|ACR, with no trailing pipe. Each part
    ''' comes from the query string when that key is present and non-empty. Otherwise it comes from
    ''' the same position of the field's previous value, so values from the first request survive
    ''' postbacks that carry no query string.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' A snapshot is needed because the lines below overwrite the field piece by piece,
            ' while the fallback for every part must still read the old value.
            Dim strTempPageValue As String = HdnPageQryStrVal.Value

            ' A missing key gives Nothing, and VB string comparison treats Nothing as equal to "".
            ' A missing key and an empty key therefore both take the fallback branch.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else : HdnPageQryStrVal.Value = FnRetPageHdnVal(strTempPageValue, 1) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else : HdnPageQryStrVal.Value &= FnRetPageHdnVal(strTempPageValue, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else : HdnPageQryStrVal.Value &= FnRetPageHdnVal(strTempPageValue, 3) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else : HdnPageQryStrVal.Value &= FnRetPageHdnVal(strTempPageValue, 4)
            End If

            ' HdnStrTag is only overwritten when the fourth part is non-empty, so an empty ACR
            ' keeps whatever tag the field already held.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

        Catch
            ' Every method here rethrows unchanged, so the caller sees the original exception and
            ' stack trace.
            Throw
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Checked is read late-bound, so any control exposing that property works. Checked maps to "Y"
    ''' and anything else maps to "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then : Return "Y"
            Else : Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact string "Y" checks the control. Empty, Nothing or any other text unchecks it.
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
    ''' The type name is trimmed and matched case-insensitively. DBNull becomes "" for String and 0
    ''' for the four numeric names. The result then has every CR and LF removed and is trimmed, so
    ''' numbers come back as text, for example 0 becomes "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType) As Object
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' The CRLF pair is removed first, then lone CR and lone LF. The pieces are joined with
            ' no space, so "  AB" & CRLF & "C " becomes "ABC".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function


#Region " Verify If Page Is Child Page or Non-Child Page"
    ''' <summary>
    ''' CHILD absent or "NO" gives False and "YES" gives True. Any other value, such as "yes",
    ''' leaves IsChildPage as it already was.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            '----- Assign the Default Result First
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False

            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True

            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ' The flag is copied into view state so it is carried on later postbacks of this page.
            Me.ViewState("IsChildPage") = Me.IsChildPage
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Check Whether The Page Is Called By Override Link "
    ''' <summary>
    ''' Session keys are prefixed with the screen id, which is the second part of HdnPageQryStrVal.
    ''' The operation tag and toolbar are restored only when both the PrntTlBarAXN entry and the
    ''' CALLED entry exist for this screen.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(strScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Builds one FnTaskGroupsProp(...) call per TBLOMTASK row with a non-empty CTLID, joined by
    ''' CRLF. Flags are lower-cased, so CTLID txtQty with ENABLE "True" and the rest empty yields
    ''' FnTaskGroupsProp('txtQty','true','','','',''). If no row qualifies, Nothing is returned.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim strSript As String
            Dim strFocusTo As String
            For intcount As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim objRow As DataRow = dsFlds.Tables("TBLOMTASK").Rows(intcount)
                Dim strClearWhat As String = ""
                Dim strCtlID As String = Trim(FnChkDBNull(objRow("CTLID"), "String"))
                Dim strEnable As String = LCase(Trim(FnChkDBNull(objRow("ENABLE"), "String")))
                Dim strVisble As String = LCase(Trim(FnChkDBNull(objRow("VISIBLE"), "String")))
                Dim strReadOnly As String = LCase(Trim(FnChkDBNull(objRow("READONLY"), "String")))
                Dim strRowHide As String = LCase(Trim(FnChkDBNull(objRow("ROWHIDE"), "String")))
                strClearWhat = LCase(Trim(FnChkDBNull(objRow("CLEARCTL"), "String")))
                ' strFocusTo is reassigned for every row. Because StateBag.Add replaces an
                ' existing key, the last qualifying row with a focus target wins.
                strFocusTo = Trim(FnChkDBNull(objRow("FOCUSTOCTRL"), "String"))
                If strCtlID <> "" Then
                    strSript &= "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & strVisble & "','" & strReadOnly & "','" & strRowHide & "','" & strClearWhat & "')" & vbCrLf
                    If strFocusTo <> "" Then
                        Me.ViewState.Add("FocusToCtrl", strFocusTo)
                    End If
                End If
            Next
            Return strSript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is kept in view state under OMTaskGroup and passed to ProcRegStartOMTask. The
    ''' second argument is True only when a startup script with key "OMTask" is already registered
    ''' for this request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim strSriptExec As String = FnOMTaskGroupsProp(dsFlds)
            If strSriptExec <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState.Add("OMTaskGroup", strSriptExec)
                    ProcRegStartOMTask(strSriptExec, False)
                Else
                    Me.ViewState("OMTaskGroup") = strSriptExec
                    ProcRegStartOMTask(strSriptExec, True)
                End If
                ' FocusToCtrl lives in view state, so a target stored on an earlier request is
                ' still applied when no current row set one. Missing and empty values are skipped.
                If Me.ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(Me.ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#Region " Page Title From Database According to Task Code "
    ''' <summary>
    ''' When ResValue is non-empty and the document holds DETAIL/Table with that PageCtlName, the
    ''' first PageCtlCaption of that Table is overwritten in place and ResValue is returned. In
    ''' every other case, including a Table with no caption node, the document is untouched and
    ''' strCaptn is returned.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strXmlPath As String
            Dim nodelist As XmlNodeList
            Dim node As XmlNode
            Dim blnIsCaptinExist As Boolean
            Dim strCaption As String

            blnIsCaptinExist = False
            If ResValue <> Nothing Then
                strXmlPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(strXmlPath)
                If Not IsNothing(node) Then
                    nodelist = node.ParentNode.SelectNodes("PageCtlCaption")
                    If nodelist.Count > 0 Then
                        nodelist.Item(0).InnerText = ResValue
                        blnIsCaptinExist = True
                    End If
                End If
            End If
            If blnIsCaptinExist Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Assign Session Values From Web Service "
    ''''' Assign Set of Values From Web Service To Session Variables
    Private Function FnAssgnSessValFrmOM()
        ' evOMSessionValue is read as comma-separated key|value pairs. "Grp|A1,Lvl|3" sets
        ' Session("Grp")="A1" and Session("Lvl")="3". Entries with no pipe or an empty key are
        ' skipped, and parts after the second are ignored.
        Try
            Dim strArrValue() As String
            Dim strArrVar() As String
            Dim intCtr As Integer

            If FnRtnColValue("evOMSessionValue") <> "" Then
                strArrValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intCtr = 0 To strArrValue.Length - 1
                    If strArrValue(intCtr) <> "" Then
                        ' The ReDim is replaced by the Split result on the next line. The Length
                        ' check is what guards strArrVar(1).
                        ReDim strArrVar(2)
                        strArrVar = FnSplit(strArrValue(intCtr), "|")
                        ' A key repeated in the list ends with its last value, because each
                        ' assignment overwrites the session entry.
                        If strArrVar(0) <> "" AndAlso strArrVar.Length > 1 Then Session(strArrVar(0)) = strArrVar(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses VB Split, so an empty Value gives a one-element array holding "" rather than an empty
    ''' array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim strArrValue() As String
            strArrValue = Split(Value, Splitter)
            Return strArrValue
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The normal path parks a pending dynamic toolbar change ("mode#...") in view state when its
    ''' mode differs from the current ToolTxt. The error path puts it back into the hidden field
    ''' once ToolTxt matches that mode. For example, "M#x" is parked while ToolTxt is "N" and
    ''' restored after an error while ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim arrTlBrTxt As String()

            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    arrTlBrTxt = Split(HdnDynTlBrChange.Value, "#")
                    If arrTlBrTxt(0) <> ToolTxt.Value Then
                        Me.ViewState.Add("DynTlBar", HdnDynTlBrChange.Value)
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A missing view state entry compares equal to "", so nothing is restored.
                If Me.ViewState("DynTlBar") <> "" Then
                    arrTlBrTxt = Split(Me.ViewState("DynTlBar"), "#")
                    If arrTlBrTxt(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#Region " Retrieve & Assign Toolbar Status From Sessiosn "
    ''' <summary>
    ''' KeyWords is split on StrSeperator, and its third element is the toolbar mode. "C" is shown
    ''' as "C" but acted on as "M". An empty or absent mode becomes "Z" with its toolbar action.
    ''' With fewer than two elements, ToolTxt is set to "Z" without calling FnToolbarActions.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strArrKeys() As String
            strArrKeys = Split(KeyWords, StrSeperator)
            Dim ctr As Integer
            For ctr = 3 To strArrKeys.Length - 1
            Next
            If strArrKeys.Length > 1 Then '' To handle the MODIFY state when it comes from query function from Browse.
                Dim strTlbrValue As String = ""
                If strArrKeys.Length > 2 Then strTlbrValue = strArrKeys(2)
                If strTlbrValue = "C" Then
                    ToolTxt.Value = strArrKeys(2)
                    FnToolbarActions("M", True)
                ElseIf strTlbrValue = "" Then
                    ToolTxt.Value = "Z"
                    FnToolbarActions("Z", True)
                Else
                    ToolTxt.Value = strArrKeys(2)
                    FnToolbarActions(ToolTxt.Value, True)
                End If
            Else
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The parent action is the first character of OprtnTagTemp when view state has it, otherwise
    ''' of evOprtnTag. "G" is stored as "N", and an empty tag stores "". FnRetSessionVar later reads
    ''' it from ParentPgAction.
    ''' </summary>
    Public Function FnAsgnSessionVar() As Object
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Screens of type "V" always get mode "V". Other screens take the parent action saved in
    ''' session. The mode is then pushed into evOprtnTag and the dataset is resynced.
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
#End Region

    ''' <summary>
    ''' The timestamp is set after syncing the page and before serializing, so the request carries
    ''' the current time. Element 1 of objOMan's reply must exist and is parsed back into ColnEntVar
    ''' and dsFlds. Element 0 is returned to the caller.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Try
            Dim strArrRetProcValues() As String

            FnAssignToDataset()
            '-- Set the EVDATETIME
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArrRetProcValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrRetProcValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strArrRetProcValues(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This fetch and the three that follow have identical bodies. What is fetched therefore
    ''' depends only on values already in ColnEntVar and dsFlds, such as evOprtnTag.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim strArrRetProcValues() As String
            FnAssignToDataset()
            '-- Set the EVDATETIME
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            strArrRetProcValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrRetProcValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strArrRetProcValues(0)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Same fetch as FnRetValues, relying on the entity values set by the caller.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim strArrRetProcValues() As String
            FnAssignToDataset()
            '-- Set the EVDATETIME
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArrRetProcValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrRetProcValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strArrRetProcValues(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch as FnRetValues, relying on the entity values set by the caller.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim strArrRetProcValues() As String
            FnAssignToDataset()
            '-- Set the EVDATETIME
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArrRetProcValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrRetProcValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strArrRetProcValues(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch as FnRetValues, relying on the entity values set by the caller.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim strArrRetProcValues() As String
            FnAssignToDataset()
            '-- Set the EVDATETIME
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArrRetProcValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrRetProcValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strArrRetProcValues(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but the serialized data goes to FnDeleteFrmDB.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim strArrRetProcValues() As String
            FnAssignToDataset()
            '-- Set the EVDATETIME
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArrRetProcValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrRetProcValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strArrRetProcValues(0)
        Catch
            Throw
        End Try
    End Function



    ''' <summary>
    ''' Builds dsFlds (named DETAIL) with three tables, each holding exactly one row. Every column
    ''' is typed String.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim DtRow As DataRow
            Dim DtColumns As DataColumnCollection

            ' Each call discards the previous dataset together with any values already loaded into
            ' it.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            DtRow = dsFlds.Tables("TBLCONTROL").NewRow()
            ' The row is added before its columns. Columns added later still apply to that row,
            ' and its cells start as DBNull, which is why reads go through FnChkDBNull.
            dsFlds.Tables("TBLCONTROL").Rows.Add(DtRow)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("FundType", System.Type.GetType("System.String"))
                .Add("LockInType", System.Type.GetType("System.String"))
                .Add("InvestmentType", System.Type.GetType("System.String"))
                .Add("Quantity", System.Type.GetType("System.String"))
                .Add("BuyDate", System.Type.GetType("System.String"))
                .Add("NAVPrice", System.Type.GetType("System.String"))
                .Add("Brokerageamt", System.Type.GetType("System.String"))
                .Add("Netrate", System.Type.GetType("System.String"))
                .Add("STT", System.Type.GetType("System.String"))
                .Add("TotalValue", System.Type.GetType("System.String"))
                .Add("VoucherDate", System.Type.GetType("System.String"))
                .Add("VoucherNo", System.Type.GetType("System.String"))
                .Add("ChequeNo", System.Type.GetType("System.String"))
                .Add("BankAccount", System.Type.GetType("System.String"))
                .Add("Broker", System.Type.GetType("System.String"))
            End With




            '---------- Instantiate CONTROL DEF
            dsFlds.Tables.Add("TBLCONTROLDEF")
            DtRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DtRow)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            '------------------------ Instantiate OM Tasks
            dsFlds.Tables.Add("TBLOMTASK")
            DtRow = dsFlds.Tables("TBLOMTASK").NewRow()
            ' The single OM task row starts with an empty CTLID, so FnOMTaskGroupsProp emits
            ' nothing for it until a reply fills it.
            dsFlds.Tables("TBLOMTASK").Rows.Add(DtRow)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With


        Catch
            Throw
        End Try
    End Function


End Class
