' Helpers for the refinance closure page that move values between the form, Session, ViewState and
' the shared field dataset dsFlds, and that wrap calls to objOMan. The save, fetch, delete,
' history, draft and unauthorised methods share one sequence: copy the form into dsFlds with
' FnAssignToDataset, stamp evDateTime, serialise dsFlds through objXmlMsg, pass the XML to
' objOMan, then parse the returned XML back into dsFlds. Session keys carry state between parent
' and child pages. ProcRetKeyFldValFrmSes unpacks a stored key string into the form and toolbar,
' and FnAsgnSessionVar and FnRetSessionVar pass the parent's action letter back and forth. Rows of
' TBLOMTASK become client script calls that are registered at startup.
Imports WELNONOFRW.FRW
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls.Table


Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked member works: True gives "Y" and anything
    ''' else gives "N". An object without Checked fails at runtime, and the exception is rethrown.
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

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and compared case-insensitively. A DBNull becomes "" for
            ' String and 0 for the three integer types and Double. Other type names get no
            ' substitution.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    Dim ChkVal As Boolean
                    ChkVal = IsDBNull(strValue)
                    If ChkVal = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64")
                    Dim ChkVal As Boolean
                    ChkVal = IsDBNull(strValue)
                    If ChkVal = True Then strValue = 0
                Case UCase("Double")
                    Dim ChkVal As Boolean
                    ChkVal = IsDBNull(strValue)
                    If ChkVal = True Then strValue = 0
            End Select
            ' Every result is turned into a string with line breaks stripped and is then trimmed.
            ' CRLF pairs are removed before lone CR and LF. For example, a DBNull with "int32"
            ' returns "0", and " a" & vbCrLf & "b " returns "ab".
            strValue = Replace(CStr(strValue), vbCrLf, "")
            strValue = Replace(CStr(strValue), vbCr, "")
            strValue = Replace(CStr(strValue), vbLf, "")

            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try

            ' A missing CHILD parameter or "NO" gives False and "YES" gives True. Any other value,
            ' including lowercase "yes", leaves IsChildPage as it was. The result is kept in
            ' ViewState so that later postbacks can read it.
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

    Private Function FnGetItAction()
        Dim strScrId As String
        Try

            ' Both Session keys are prefixed with the screen id taken from the hidden query-string
            ' field. The restore runs only when both keys exist. The operation tag is set before
            ' ProcRetKeyFldValFrmSes runs, and that method then changes ToolTxt and calls the
            ' toolbar actions.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    'This function is used to set the Task group.
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMTask As String
            Dim i As Integer
            Dim dtrowOMtask As DataRow
            Dim StrOMCtrl As String
            Dim StrOMEnable As String
            Dim StrOMFocus As String
            Dim strVisible As String
            Dim strRowHide As String
            Dim strClearCtl As String
            Dim strReadOnly As String
            ' Each TBLOMTASK row with a non-empty CTLID adds one script line, for example
            ' FnTaskGroupsProp('TXTRefiAc','n','y','','','') for ENABLE "N" and VISIBLE "Y". The
            ' flags are lowercased, but the control id and the focus target keep their case. The
            ' argument order is control, enable, visible, readonly, rowhide, clearctl.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dtrowOMtask = dsFlds.Tables("TBLOMTASK").Rows(i)
                StrOMCtrl = ""
                StrOMCtrl = Trim(CType(FnChkDBNull(dtrowOMtask.Item("CTLID"), "String"), String))
                StrOMEnable = LCase(Trim(CType(FnChkDBNull(dtrowOMtask.Item("ENABLE"), "String"), String)))
                strVisible = LCase(Trim(CType(FnChkDBNull(dtrowOMtask.Item("VISIBLE"), "String"), String)))
                strReadOnly = LCase(Trim(CType(FnChkDBNull(dtrowOMtask.Item("READONLY"), "String"), String)))
                strRowHide = LCase(Trim(CType(FnChkDBNull(dtrowOMtask.Item("ROWHIDE"), "String"), String)))
                strClearCtl = LCase(Trim(CType(FnChkDBNull(dtrowOMtask.Item("CLEARCTL"), "String"), String)))
                StrOMFocus = Trim(CType(FnChkDBNull(dtrowOMtask.Item("FOCUSTOCTRL"), "String"), String))

                If StrOMCtrl <> "" Then
                    StrOMTask = StrOMTask & "FnTaskGroupsProp('" & StrOMCtrl & "','" & StrOMEnable & _
                   "','" & strVisible & "','" & strReadOnly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    ' A focus target is honoured only on rows that have a control id. When several
                    ' rows name one, SetFocus runs for each and ViewState keeps the last.
                    If StrOMFocus <> "" Then
                        Me.ViewState("FocusToCtrl") = StrOMFocus
                        SetFocus(StrOMFocus)
                    End If
                End If
                dtrowOMtask = Nothing
            Next
            ' StrOMTask is never initialised, so when no row qualifies it returns Nothing. VB
            ' compares Nothing as equal to "", which is why the caller's empty check still holds.
            Return StrOMTask
        Catch
            Throw
        End Try
    End Function

    'This function set the particular property of the control according to the ObjectMan
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTask As String
            StrOMTask = FnOMTaskGroupsProp(dsFlds)
            If StrOMTask <> "" Then
                ' ViewState keeps the script in both branches. The flag passed to
                ' ProcRegStartOMTask tells it whether a startup script under the key OMTask is
                ' already registered on this page.
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, False)
                Else
                    Me.ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim XmlNode As System.Xml.XmlNode
            Dim xmlNodeList As System.Xml.XmlNodeList
            Dim strXpath As String
            Dim bool As Boolean = False
            ' An empty ResValue, no matching PageCtlName, or no PageCtlCaption sibling leaves
            ' xmlDoc untouched and returns strCaptn. Otherwise the first caption node is
            ' overwritten in place and ResValue is returned. StrName goes inside single quotes in
            ' the XPath, so it must not contain an apostrophe.
            If ResValue <> vbNullString Then
                strXpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                XmlNode = xmlDoc.SelectSingleNode(strXpath)
                If IsNothing(XmlNode) = False Then
                    xmlNodeList = XmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If (xmlNodeList.Count > 0) Then
                        xmlNodeList.Item(0).InnerText = ResValue
                        bool = True
                    End If
                End If
            End If
            If bool = True Then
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
            Dim lValue As Integer
            Dim ArrOMVal() As String
            Dim strVal() As String
            ' evOMSessionValue is a comma-separated list of key|value pairs. For example,
            ' "A|1,B|2" sets Session("A")="1" and Session("B")="2". An item with no "|" or with an
            ' empty key is skipped, and anything after a second "|" is ignored.
            If FnRtnColValue("evOMSessionValue") <> vbNullString Then
                ArrOMVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For lValue = 0 To ArrOMVal.Length - 1
                    If ArrOMVal(lValue) <> vbNullString Then
                        ReDim strVal(2)
                        strVal = FnSplit(ArrOMVal(lValue), "|")
                        If strVal(0) <> vbNullString AndAlso strVal.Length > 1 Then
                            Session(strVal(0)) = strVal(1)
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
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                ' The first "#"-separated part of HdnDynTlBrChange is an action letter, compared
                ' with ToolTxt. On a normal pass a value whose action differs is moved into
                ' ViewState and the hidden field is cleared. For example, "M#..." while ToolTxt is
                ' "N" is moved.
                If HdnDynTlBrChange.Value <> "" Then
                    Dim strSplitVal() As String
                    strSplitVal = Split(HdnDynTlBrChange.Value, "#")
                    If strSplitVal(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' On the error-message pass the stored value goes back into the hidden field only
                ' when its action matches ToolTxt again. ViewState is then cleared so the value is
                ' restored only once.
                If ViewState("DynTlBar") <> "" Then
                    Dim strSplitVal() As String
                    strSplitVal = Split(ViewState("DynTlBar"), "#")
                    If strSplitVal(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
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
            Dim strSelVal As String = "<Select>"
            Dim strSelValue As String = ""
            Dim lCount As Integer
            Dim DS As DataSet
            Dim dtLstItem As DataTable
            ' The timestamp is refreshed first because the request XML is built from dsFlds.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            DS = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection's value is kept before the list is cleared, so it can be
            ' selected again after the rebuild. If that value is no longer offered, nothing is
            ' selected. A previous value of "" selects the "<Select>" placeholder.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelVal = ctrlName.SelectedItem.Text
                strSelValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If DS.Tables.Count > 0 Then
                dtLstItem = DS.Tables(0)
                If dtLstItem.Rows.Count > 0 Then
                    For lCount = 0 To dtLstItem.Rows.Count - 1
                        ' With two or more columns, column 0 is the display text and column 1 is
                        ' the value. A single-column table uses column 0 for both.
                        If dtLstItem.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtLstItem.Rows(lCount)(0), dtLstItem.Rows(lCount)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtLstItem.Rows(lCount)(0), dtLstItem.Rows(lCount)(0)))
                        End If
                    Next
                End If
                dtLstItem = Nothing
            End If
            Dim selItem As ListItem
            selItem = ctrlName.Items.FindByValue(CStr(FnChkDBNull(strSelValue, "String")))
            If Not selItem Is Nothing Then selItem.Selected = True
        Catch
            Throw
        End Try
    End Function

#Region "Other funtion"

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strArr() As String
            Dim i As Integer
            ' After splitting with StrSeperator, part 2 is the toolbar action, part 4 is the
            ' refinance id and part 5 is the account, while part 3 is ignored. Starting the loop
            ' at 3 means shorter arrays just fill fewer fields.
            strArr = Split(KeyWords, StrSeperator)
            For i = 3 To strArr.Length - 1
                Select Case i
                    Case 3 'NATIONAL_ID-SAM_CUSTOMER
                    Case 4 'TXTRefiId-SAM_TREFINANCECLOSURE
                        CType(Me.TXTRefiId, TextBox).Text = strArr(4).ToString

                    Case 5 'TXTRefiAc-SAM_TREFINANCECLOSURE
                        CType(Me.TXTRefiAc, TextBox).Text = strArr(5).ToString

                End Select
            Next
            ' For example, parts ending "E", x, "R1", "AC1" fill the two text boxes and run
            ' FnToolbarActions("E", True). Action "C" keeps "C" in ToolTxt but runs the "M"
            ' actions, and an empty action becomes "Z". With fewer than three parts ToolTxt
            ' becomes "Z" and no toolbar action runs.
            If strArr.Length > 2 Then
                Select Case strArr(2)
                    Case "C"
                        ToolTxt.Value = strArr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strArr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            ' The first letter of OprtnTagTemp is used when it is set, and otherwise the first
            ' letter of evOprtnTag. "G" is stored as "N" so that FnRetSessionVar later restores a
            ' different action.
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
            ' Restores the saved letter into ToolTxt and evOprtnTag, then pushes the form into
            ' dsFlds so the dataset matches the restored action.
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        Try
            Dim OutputParams() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' OutputParams must hold at least two entries. Entry 1 is XML that is parsed back into
            ' dsFlds, with its errors going to StrRtnErrMsg, and entry 0 is the result handed to
            ' the caller.
            OutputParams = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(OutputParams(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return OutputParams(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try

            Dim dsfee As DataSet
            Dim dsDoc As DataSet
            Dim OutputParams() As String
            FnAssignToDataset()
            ' Unlike the other fetch wrappers, this one also calls FnRetriveFromDs after the form
            ' is copied and before dsFlds is serialised.
            FnRetriveFromDs()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            OutputParams = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(OutputParams(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return OutputParams(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

    Public Function FuncGetXMLStringnew(ByVal strXMLString As String)
        Try
            Dim StrXmlStart As String
            Dim StrXmlDet As String
            ' The text from the first "<SAM_tClaim>" through the end of "</SAM_tClaim>" is kept in
            ' strXMLHeader1. For example, with the opening tag at 5 and the closing tag at 40, the
            ' length is 35+13=48, ending at 52. If a tag is absent, Mid receives a zero start or a
            ' negative length and the call fails.
            StrXmlDet = Mid(strXMLString, InStr(strXMLString, "<SAM_tClaim>"), InStr(strXMLString, "</SAM_tClaim>") - InStr(strXMLString, "<SAM_tClaim>") + Len("</SAM_tClaim>"))
            StrXmlStart = Mid(strXMLString, 1, InStr(strXMLString, "<TBLCONTROL>") + 15)
            strXMLHeader1 = StrXmlDet
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FuncGetXMLString(ByVal strXMLString As String)
        Try
            Dim StrXmlStart As String
            Dim StrXmlDet As String
            StrXmlStart = Mid(strXMLString, 1, InStr(strXMLString, "<datagrid_claim>") + 15)
            ' The slice starts at the first "<GRID>". Its length is the "</GRID>" position minus
            ' the prefix length taken above, minus 2, so where it ends depends on where
            ' "<datagrid_claim>" sits.
            StrXmlDet = Mid(strXMLString, InStr(strXMLString, "<GRID>"), InStr(strXMLString, "</GRID>") - Len(StrXmlStart) - 2)
            strXMLHeader1 = StrXmlDet
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            Dim dsDoc As DataSet
            Dim OutputParams() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Same round trip as FnRetValues, but without FnRetriveFromDs. What comes back depends
            ' on the values already in dsFlds.
            OutputParams = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(OutputParams(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return OutputParams(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            Dim OutputParams() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Runs the same fetch sequence. Only the values the form places in dsFlds set this
            ' call apart from the other fetches.
            OutputParams = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(OutputParams(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return OutputParams(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            Dim OutputParams() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Runs the same fetch sequence as the history and unauthorised lookups.
            OutputParams = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(OutputParams(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return OutputParams(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String

        Try
            Dim OutputParams() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Follows the save sequence but calls FnDeleteFrmDB, and the dataset is refreshed from
            ' the returned XML.
            OutputParams = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(OutputParams(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return OutputParams(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
