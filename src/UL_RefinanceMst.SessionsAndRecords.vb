' Moves data between this page's controls, the session, view state and the DataSet dsFlds, which
' is sent as XML to objOMan and filled again from its XML reply. FnInitDataset builds dsFlds under
' the name DETAIL with four tables, each holding one row. The save, fetch and delete methods share
' one sequence: copy controls into the dataset, stamp evDateTime, serialize and call objOMan, then
' parse the reply back into dsFlds before running FnExecuteTask. Values returned from a help page
' arrive in session keys prefixed with the screen id, and ProcRetKeyFldValFrmSes unpacks them into
' text boxes and a toolbar action. TBLOMTASK rows become JavaScript FnTaskGroupsProp calls, which
' are registered as a startup script.
Imports System.Web.UI.Page
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Ctrl is an Object, so Checked is resolved by late binding and any control that has a Checked
    ''' property works; the result is "Y" when it is True and "N" otherwise, and a control without
    ''' Checked fails at run time.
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
    ''' Both parameters are untyped, so any value can be passed. The type name is trimmed and
    ''' compared without regard to case: DBNull becomes "" for "String" and 0 for the four numeric
    ''' names, and other type names leave the value as it was. For example, a DBNull with "int32"
    ''' becomes 0 and comes back as "0".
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
            ' Every CR and LF is removed, including both halves of a CRLF pair, and the result is
            ' then trimmed, so "A" & vbCrLf & "B " returns "AB".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD parameter gives False, "YES" gives True and "NO" gives False; any other
    ''' value leaves IsChildPage unchanged. The result is saved in view state so that it survives
    ''' postbacks.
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
    ''' The screen id is taken from the second position of the hidden query-string value. Only when
    ''' both the PrntTlBarAXN and the CALLED session keys exist for that id is the parent toolbar
    ''' action written into evOprtnTag and the CALLED string passed to ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "PrntTlBarAXN") Is Nothing Then
            Else
                If Session(strScrId & "CALLED") Is Nothing Then

                Else
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each TBLOMTASK row with a non-empty CTLID adds one line of script; the flag values are
    ''' lower-cased but the control id keeps its case. For example, CTLID "TXTRefiID" with ENABLE
    ''' "N" gives FnTaskGroupsProp('TXTRefiID','n',...). FOCUSTOCTRL is not put in the script: the
    ''' last non-empty value is stored in view state and gets focus. If no row qualifies, the string
    ''' is never assigned and comes back as Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim strJSTaskGroupsProp, strCtlId, strEnablTag, strVisiblTag, strReadOnlyTag, strRowHideTag, strClearCtlTag, strFocusToCtrl As String
            Dim intRQCnt As Integer
            For intRQCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intRQCnt)
                    strCtlId = ""
                    strCtlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    strEnablTag = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    strVisiblTag = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    strReadOnlyTag = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    strRowHideTag = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    strClearCtlTag = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    strFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If strCtlId <> "" Then
                        strJSTaskGroupsProp = strJSTaskGroupsProp & "FnTaskGroupsProp('" & strCtlId & "','" & strEnablTag & "','" & strVisiblTag & "','" & strReadOnlyTag & "','" & strRowHideTag & "','" & strClearCtlTag & "')" & vbCrLf
                        If strFocusToCtrl <> "" Then
                            ViewState("FocusToCtrl") = strFocusToCtrl
                            SetFocus(strFocusToCtrl)
                        End If
                    End If

                End With
            Next
            Return strJSTaskGroupsProp
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The script is kept in view state in both branches. The second argument to ProcRegStartOMTask
    ''' says whether a startup script keyed "OMTask" is already registered. An empty result
    ''' registers nothing and leaves view state as it was.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim strJSTaskGroupsCmd As String
            strJSTaskGroupsCmd = FnOMTaskGroupsProp(dsFlds)
            If strJSTaskGroupsCmd <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strJSTaskGroupsCmd
                    ProcRegStartOMTask(strJSTaskGroupsCmd, False)
                Else
                    ViewState("OMTaskGroup") = strJSTaskGroupsCmd
                    ProcRegStartOMTask(strJSTaskGroupsCmd, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and writes ResValue into its
    ''' first PageCtlCaption child, changing xmlDoc in place. It returns ResValue only when that
    ''' write took place and strCaptn otherwise. Because VB treats Nothing and "" as equal here, an
    ''' empty ResValue also keeps the original caption.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim xmlNodList As XmlNodeList
            Dim xmlNod As XmlNode
            Dim XmlChk As Boolean
            Dim XmlPath As String
            XmlChk = False
            If ResValue <> Nothing Then
                XmlPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNod = xmlDoc.SelectSingleNode(XmlPath)
                If (Not (IsNothing(xmlNod))) Then
                    xmlNodList = xmlNod.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodList.Count > 0 Then
                        xmlNodList.Item(0).InnerText = ResValue
                        XmlChk = True
                    End If
                End If
            End If
            If XmlChk = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue is read as comma-separated "key|value" pairs, so "Br|01,Usr|X" sets
    ''' Session("Br") to "01" and Session("Usr") to "X". Empty entries, entries without "|" and
    ''' entries with an empty key are skipped, and text after a second "|" is ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            'ASSIGN SESSION VALUE
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim arrSession() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim intSessCount As Integer = arrSession.Length - 1
                For intRQCnt = 0 To intSessCount
                    If arrSession(intRQCnt) <> "" Then
                        Dim arrSessionVar(2) As String
                        arrSessionVar = FnSplit(arrSession(intRQCnt), "|")
                        If arrSessionVar(0) <> "" AndAlso arrSessionVar.Length > 1 Then
                            Session(arrSessionVar(0)) = arrSessionVar(1)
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
            ' Uses the Visual Basic Split function, which splits on the whole Splitter string
            ' rather than on each of its characters.
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' This Select has no cases, so every CtlID passes through it without effect.
            Select Case CtlID

            End Select
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The first "#"-separated element of HdnDynTlBrChange is a toolbar action code, compared with
    ''' ToolTxt. On the normal path, a pending change for a different action is moved to view state
    ''' and the hidden field is cleared. On the error path, a stored change whose action matches the
    ''' current one is put back into the hidden field. For example, "M#..." is stored while ToolTxt
    ''' is "S" and restored on an error while ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim ArrTlBrBtnList As String()
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    ArrTlBrBtnList = Split(HdnDynTlBrChange.Value, "#")
                    If ArrTlBrBtnList(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    ArrTlBrBtnList = Split(ViewState("DynTlBar"), "#")
                    If ArrTlBrBtnList(0) = ToolTxt.Value Then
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
    ''' Rebuilds the list from objOMan.FnRtnListItem for strPurpose and the serialized dataset,
    ''' stamping evDateTime first so the request carries it. A leading "&lt;Select&gt;" item with an
    ''' empty value is always added. With two or more columns, column 0 is the text and column 1 the
    ''' value; with one column, column 0 is both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim IntCnt As Integer
            Dim intCnt1 As Integer
            Dim CtlValue As String = "<Select>"
            Dim CtlKey As String = ""
            Dim dsLstItem As DataSet
            Dim dtLstItem As DataTable

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsLstItem = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The old selection is captured before Items.Clear so that it can be restored by value
            ' after the reload.
            If Not IsNothing(ctrlName.SelectedItem) Then
                CtlValue = ctrlName.SelectedItem.Text
                CtlKey = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsLstItem.Tables.Count > 0 Then
                dtLstItem = dsLstItem.Tables(0)
                If dtLstItem.Rows.Count > 0 Then
                    For IntCnt = 0 To dtLstItem.Rows.Count - 1
                        If dtLstItem.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtLstItem.Rows(IntCnt).Item(0), dtLstItem.Rows(IntCnt).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtLstItem.Rows(IntCnt).Item(0), dtLstItem.Rows(IntCnt).Item(0)))
                        End If
                    Next
                End If
                dtLstItem = Nothing
            End If
            ' The previous key is selected again only if the new list still contains that value;
            ' otherwise no item is explicitly marked as selected.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(CtlKey, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(CtlKey, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    ' INVOKED FROM HLP PAGE
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim intcnt As Integer
            Dim arrSession() As String
            ' KeyWords is split on StrSeperator using case-sensitive matching. Element 2 is the
            ' operation tag, element 4 goes to TXTRefiID and element 5 to TXTRefiInsti. The loop
            ' stops at the last element present, so a short string leaves those boxes untouched.
            ' For example, six elements with "S" at index 2 fill both boxes, set ToolTxt to "S"
            ' and run FnToolbarActions("S", True).
            arrSession = Split(KeyWords, StrSeperator, -1, CompareMethod.Binary)
            Dim IntUbound As Integer = arrSession.Length - 1
            For intcnt = 3 To IntUbound
                Select Case intcnt
                    Case 4
                        CType(TXTRefiID, TextBox).Text = arrSession(4).ToString()
                    Case 5
                        CType(TXTRefiInsti, TextBox).Text = arrSession(5).ToString()
                End Select
            Next
            Dim strOprtnTag As String
            If arrSession.Length > 2 Then
                strOprtnTag = arrSession(2)
                ' Tag "C" runs action "M" while ToolTxt keeps "C". An empty tag sets both ToolTxt
                ' and the action to "Z". Any other tag is used as it is for both.
                Select Case strOprtnTag
                    Case "C" ' When delete button is clicked in the help screen
                        ToolTxt.Value = arrSession(2)
                        FnToolbarActions("M", True)
                    Case "" ' When close button is clicked in the help screen.
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrSession(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three elements the toolbar is reset to "Z" and no action is run.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnAsgnSessionVar()
        Try
            ' An empty or missing OprtnTagTemp compares equal to Nothing, so evOprtnTag is used
            ' instead. Only the first character is kept and "G" is replaced by "N", so "GX" gives
            ' "N" and "M1" gives "M".
            If Not ViewState("OprtnTagTemp") = Nothing Then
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
            ' Reverses FnAsgnSessionVar. ParentPgAction goes back into ToolTxt and evOprtnTag
            ' before FnAssignToDataset, so the dataset is built with the restored action.
            ToolTxt.Value = CType(Session("ParentPgAction"), String)
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    Public Function FnSaveValues()
        Try
            ' Controls are copied into dsFlds first so that the XML sent to FnSetToDB reflects the
            ' page. In the reply, element 1 is parsed back into ColnEntVar and dsFlds along with
            ' the error text, and element 0 is returned. FnExecuteTask runs last, so it sees the
            ' reply's data.
            FnAssignToDataset()
            Dim arrValues(1) As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    Public Function FnRetValues() As String
        Dim arrValues(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' Same sequence as FnSaveValues, but it calls FnFetchFrmDB, so dsFlds is refilled from
            ' the fetched record.
            arrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetUnauthorised() As String
        Dim arrValues(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' The body matches FnRetValues and also calls FnFetchFrmDB, so any difference in what
            ' is returned can come only from state set before the call, such as evOprtnTag.
            arrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = arrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Dim arrValues(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' Same fetch sequence as FnRetValues; only the name differs.
            arrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Dim arrValues(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' Same fetch sequence as FnRetValues; only the name differs.
            arrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Dim arrValues(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' Same sequence, but it calls FnDeleteFrmDB; the reply is still parsed back into
            ' dsFlds before FnExecuteTask runs.
            arrValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnInitDataset()
        Try
            Dim dtrowTbl As DataRow
            ' dsFlds is replaced, so any earlier data is discarded; the DataSetName DETAIL and the
            ' column names define the XML sent to objOMan. Each table gets its single row before
            ' its columns are added, so every field in that row starts as DBNull.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tREFI")
            dtrowTbl = dsFlds.Tables("SAM_tREFI").NewRow()
            dsFlds.Tables("SAM_tREFI").Rows.Add(dtrowTbl)
            With dsFlds.Tables("SAM_tREFI").Columns
                .Add("DRefiID", Type.GetType("System.String"))
                .Add("RefiID", Type.GetType("System.String"))
                .Add("DPrdId", Type.GetType("System.String"))
                .Add("RefiInsti", Type.GetType("System.String"))
                .Add("Addr1", Type.GetType("System.String"))
                .Add("Addr2", Type.GetType("System.String"))
                .Add("Addr3", Type.GetType("System.String"))
                .Add("ContPersn", Type.GetType("System.String"))
                .Add("Email", Type.GetType("System.String"))
                .Add("EId", Type.GetType("System.String"))
                .Add("Mbl", Type.GetType("System.String"))
                .Add("TotDisb", Type.GetType("System.String"))
                .Add("TotOutstng", Type.GetType("System.String"))
                .Add("EAppliPrd", Type.GetType("System.String"))
                .Add("APrdDet_GrdXml", Type.GetType("System.String"))
                .Add("APrdDet_TotXml", Type.GetType("System.String"))
                .Add("APrdDet_DelRows", Type.GetType("System.String"))
                ' Only this grid record count is typed Int32; every other field is a string.
                .Add("APrdDet_GridRecCnt", Type.GetType("System.Int32"))
            End With
            ' TBLCONTROL holds only the operating branch id, in one row.
            dsFlds.Tables.Add("TBLCONTROL")
            dtrowTbl = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtrowTbl)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("OprBrID", Type.GetType("System.String"))
            End With
            ' TBLCONTROLDEF carries the key id, the URL and the dynamic toolbar change value
            ' alongside the record.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dtrowTbl = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrowTbl)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With

            ' These columns are the ones FnOMTaskGroupsProp reads. The initial row has a null
            ' CTLID, so it produces no script until a reply fills the table.
            dsFlds.Tables.Add("TBLOMTASK")
            dtrowTbl = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtrowTbl)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function
End Class
