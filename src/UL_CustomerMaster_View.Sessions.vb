' Rebuilds the page's routing value from the query string, converts check boxes to and from Y/N,
' cleans database values, and turns rows of the "TBLOMTASK" table into client script calls that
' are registered on the page. It also moves key fields between the text boxes and Session, fills a
' check box list and keeps its hidden field in step, and sends the page dataset to objOMan to save
' or fetch it. The methods share HdnPageQryStrVal, ToolTxt, ViewState keys and Session keys.
' FnInitScrSessions has to run before FnGetItAction, because FnGetItAction builds its Session keys
' from part 2 of HdnPageQryStrVal.
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports System.Web

Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

#Region "Global declarations"
#End Region

    ''To be carried out to Initialise the Session global variables
    ''Update in this method after FnInitScrSessions in Page_Load
    Private Function FnInitScrSessions()
        Try
            ' The old hidden value is saved before it is overwritten, so each part missing from
            ' the query string is taken from what the previous request left in the field.
            Dim StrPageHdnVal As String = HdnPageQryStrVal.Value

            ' A missing key gives Nothing, and in VB Nothing equals "", so an absent parameter
            ' falls back just like an empty one; with MID=M1, SCR=S2, MPT=P3 and ACR=A4 the field
            ' becomes "M1|S2|P3|A4".
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPageHdnVal, 1) & "|" ''To retrive form the Hidden Field
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPageHdnVal, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPageHdnVal, 3) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                ' The fourth part gets no trailing pipe, so the value always has exactly four
                ' parts.
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPageHdnVal, 4)
            End If

            ' HdnStrTag changes only when the fourth part is non-empty; otherwise it keeps its
            ' earlier value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

    ''To carried out to Convert the Boolean value to Y/N. True for Y, False for N
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Ctrl is a late-bound Object, so any control with a Checked property works here; a
            ' control without one throws at run time and the error is rethrown.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''Y as True; N as false; Used with the FnRtnBlnValue method
    ''Incase of Database, be carefull, you have asp write it as 1/0 or Y/N
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Any value other than "Y", including "N", "" or Nothing, leaves the box unchecked.
            If CtrlValue = "Y" Then ' Update in this method only
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''To avoid Null or Nothing failures
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and compared case-insensitively, so "int32" matches; only
            ' DBNull is replaced, and type names not listed keep their value.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), _
                     UCase("Int32"), _
                     UCase("Int64"), _
                     UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' CR/LF pairs and lone CR and LF characters are all stripped, so "a" CRLF "b" becomes
            ' "ab"; a DBNull Int32 leaves here as the string "0".
            strValue = Replace(strValue, Chr(13) & Chr(10), "") ''To remove Carriage Returns in textboxes 
            strValue = Replace(strValue, Chr(13), "") ''To remove Carriage Returns in textboxes 
            strValue = Replace(strValue, Chr(10), "") ''To remove Carriage Returns in textboxes  
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''To determine if the page is called as a Child page of a multi tab screen
    Private Function FnVerifyChildPage()
        Try
            ' A CHILD value other than YES or NO leaves IsChildPage as it was before this call.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ' The flag is kept in ViewState so it is still there on postback.
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try

            ' Session keys carry the SCR part as a prefix, so each screen reads only its own
            ' PrntTlBarAXN and CALLED entries; both must exist before anything happens.
            Dim StrPageHdnVal As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPageHdnVal & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrPageHdnVal & "CALLED") IsNot Nothing Then
                    ''Get the Operation Action Tag from the Session Object
                    FnChangeColValues("evOprtnTag", CStr(Session(StrPageHdnVal & "PrntTlBarAXN")), False)

                    ''Update the specific tabs OMTask Controls as per the Value Passed to the parent
                    ProcRetKeyFldValFrmSes(Session(StrPageHdnVal & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim rowCount As Integer
            Dim strTxtGroupsArr As String
            Dim strTaskCtlID, strTaskEnabled, StrTaskReadOnly, strTaskVisible, StrTaskRowHide, strTaskClearContent, strTaskFocusToContent As String
            ' An empty table gives -1, so the loop does not run and the method returns Nothing.
            rowCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For i As Integer = 0 To rowCount
                With dsFlds.Tables("TBLOMTASK").Rows(i)
                    strTaskCtlID = ""
                    strTaskCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    ' The flag columns are lowercased for the script; the control ID and the focus
                    ' target keep their case.
                    strTaskEnabled = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    strTaskVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrTaskReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrTaskRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    strTaskClearContent = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    strTaskFocusToContent = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If strTaskCtlID <> "" Then
                        ' Each row with a control ID adds one FnTaskGroupsProp call line;
                        ' FOCUSTOCTRL is not passed to the script.
                        strTxtGroupsArr &= "FnTaskGroupsProp('" & strTaskCtlID & "','" & strTaskEnabled & "','" & strTaskVisible & "','" & StrTaskReadOnly & "','" & StrTaskRowHide & "','" & strTaskClearContent & "')" & vbCrLf
                        '********** To Focus to a particular Control
                        If strTaskFocusToContent <> "" Then
                            ' When several rows name a focus control, the last one wins.
                            ViewState("FocusToCtrl") = strTaskFocusToContent
                        End If
                    End If
                End With
            Next
            ' If no row has a control ID, the string was never assigned and Nothing is returned,
            ' which the caller's <> "" test treats as empty.
            Return strTxtGroupsArr
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strTxtGrpPropArr As String
            strTxtGrpPropArr = FnOMTaskGroupsProp(dsFlds)
            If strTxtGrpPropArr <> "" Then
                ' Both branches store the script in ViewState; only the flag given to
                ' ProcRegStartOMTask differs, and it is True when an "OMTask" startup script is
                ' already registered.
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strTxtGrpPropArr
                    ProcRegStartOMTask(strTxtGrpPropArr, False)
                Else
                    ViewState("OMTaskGroup") = strTxtGrpPropArr
                    ProcRegStartOMTask(strTxtGrpPropArr, True)
                End If
                ' FocusToCtrl stays in ViewState from earlier calls, so focus can be set even when
                ' the current rows name no focus control.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''To overwrite the Control Captions from the XML Data for design Change
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim nds As XmlNodeList
        Dim nd As XmlNode
        Dim blnStatus As Boolean
        Try
            blnStatus = False
            ' An empty ResValue equals Nothing and is skipped as well.
            If ResValue <> Nothing Then
                ' The query finds the Table element under DETAIL whose PageCtlName equals StrName;
                ' the first PageCtlCaption beside it is then overwritten inside xmlDoc itself.
                nd = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(nd) Then
                    nds = nd.ParentNode.SelectNodes("PageCtlCaption")
                    If nds.Count > 0 Then
                        nds.Item(0).InnerText = ResValue
                        blnStatus = True
                    End If
                End If
            End If
            ' The new caption is returned only if it was written to the XML; otherwise the caption
            ' passed in comes back unchanged.
            If blnStatus = True Then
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
            ' evOMSessionValue is a comma-separated list; empty entries between commas are
            ' skipped.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim strKeyVal() As String

                Dim intCount, intCounter As Integer
                strKeyVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intCount = strKeyVal.Length - 1
                For intCounter = 0 To intCount
                    If strKeyVal(intCounter) <> "" Then
                        Dim strNewKeyVal(2) As String
                        ' Each entry is key|value, e.g. "BrId|001,CusID|C42" sets Session("BrId") =
                        ' "001"; an entry without a pipe is skipped.
                        strNewKeyVal = FnSplit(strKeyVal(intCounter), "|")
                        ' Parts after the second are ignored, so "a|b|c" sets Session("a") to "b".
                        If strNewKeyVal(0) <> "" AndAlso strNewKeyVal.Length > 1 Then
                            Session(strNewKeyVal(0)) = strNewKeyVal(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''To split the Value (Key) passed into an string array
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' An empty Value gives a single-element array that holds "".
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)

        Try

            ' Only CKLChargeId has a task; any other ID does nothing.
            Select Case CtlID

                Case "CKLChargeId"
                    ' The list is loaded from the "LCharge" purpose, and HDNAcctCharge receives
                    ' the selection that is reapplied.
                    FnFillChkList(CKLChargeId, "LCharge", HDNAcctCharge)

            End Select
        Catch
            Throw
        End Try

    End Function


    ''To Perform the Control Checks for Edit/Delete Operations
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim StrChk() As String
        Try

            ' HdnDynTlBrChange holds "#"-separated parts, and the first part is compared with
            ' ToolTxt.
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrChk = Split(HdnDynTlBrChange.Value, "#")
                    ' A pending change for an action other than the current one is moved into
                    ' ViewState and the hidden field is cleared.
                    If StrChk(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrChk = Split(ViewState("DynTlBar"), "#")
                    ' On the error-message path, the stored change goes back into the hidden field
                    ' only when its action matches ToolTxt again; for example, a value "E#…"
                    ' stashed while ToolTxt was "V" returns once ToolTxt is "E".
                    If StrChk(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnFillChkList(ctrlName As CheckBoxList, strPurpose As String, HdnCtrl As HtmlInputHidden) As Object
        Try
            Dim StrGetList As String = ""
            Dim dsList As DataSet
            Dim iCount, iRow As Integer
            ' The current selection is read before the items are cleared and reloaded, so values
            ' still in the new list come back checked.
            StrGetList = FnGetFromChkLst(ctrlName)
            ' The timestamp is set before dsFlds is serialized into the request.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If dsList.Tables.Count > 0 Then
                With dsList.Tables(0)
                    ' If the reply has no rows, the existing items are kept.
                    If .Rows.Count > 0 Then
                        ctrlName.Items.Clear()
                        iCount = .Rows.Count - 1
                        For iRow = 0 To iCount
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value; with one column it is both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(iRow).Item(0), .Rows(iRow).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(iRow).Item(0), .Rows(iRow).Item(0)))
                            End If

                        Next
                    End If
                End With
            End If
            ' If nothing was selected, HdnCtrl is not updated.
            If StrGetList <> "" Then
                FnSetToChkLst(ctrlName, StrGetList, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim dsCC As New DataSet
                dsCC = objTdll.FnXMLToDS(HdnCtlXml, "")
                ' Element mapping makes GetXml write each column as a child element, not an
                ' attribute; only the first table's columns are changed, but the whole DataSet is
                ' serialized.
                For Each c As DataColumn In dsCC.Tables(0).Columns
                    c.ColumnMapping = MappingType.Element
                Next c
                HdnCtlXml = dsCC.Tables(0).DataSet.GetXml
            Else
                ' Blank or whitespace-only input returns "".
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Dim StrChkLst As String = ""
        Dim intcount As Integer
        Try
            ' Selected values are joined with "|"; with items 01 and 03 checked the result is
            ' "01|03", and with none checked it is "".
            For intcount = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(intcount).Selected = True Then
                    If Trim(StrChkLst) = "" Then
                        StrChkLst = ChkLstCtrl.Items(intcount).Value
                    Else

                        StrChkLst = Trim(StrChkLst) & "|" & ChkLstCtrl.Items(intcount).Value
                    End If
                End If
            Next
            Return StrChkLst
        Catch
            Throw
        End Try
    End Function

    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, HdnCtrl As HtmlInputHidden) As Object
        Dim ArrChk() As String
        Dim intcount, intcount1, intcount2 As Integer
        Try
            ' The hidden field gets the raw string before any matching is done.
            HdnCtrl.Value = SelectedItems
            ArrChk = Split(SelectedItems, "|")
            ' The old selections are cleared first, so only values listed in SelectedItems end up
            ' checked.
            ChkLstCtrl.ClearSelection()
            intcount = ArrChk.Length - 1
            intcount1 = ChkLstCtrl.Items.Count - 1
            For intcount2 = 0 To intcount
                For i As Integer = 0 To intcount1
                    ' The comparison is exact; the first item with a matching value is checked,
                    ' and parts with no match are ignored.
                    If ArrChk(intcount2) = ChkLstCtrl.Items(i).Value Then
                        ChkLstCtrl.Items(i).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strKeyVal() As String
            Dim intTxtBoxCounter, intTxtBoxCount As Integer
            ' KeyWords is split on StrSeperator: part 2 holds the toolbar action, part 3 the
            ' branch and part 4 the customer.
            strKeyVal = Split(KeyWords, StrSeperator)
            intTxtBoxCount = strKeyVal.Length - 1
            ' The loop starts at 3, so parts 0 and 1 are not used here and parts beyond 4 are
            ' ignored.
            For intTxtBoxCounter = 3 To intTxtBoxCount
                Select Case intTxtBoxCounter
                    Case 3
                        CType(TXTBrId, TextBox).Text = strKeyVal(3).ToString
                    Case 4
                        CType(TXTCusID, TextBox).Text = strKeyVal(4).ToString
                End Select
            Next

            ' With fewer than three parts only ToolTxt is set to "Z" and the toolbar actions are
            ' not run.
            If strKeyVal.Length > 2 Then
                Select Case strKeyVal(2)
                    ' "C" is stored in ToolTxt, but the toolbar runs action "M"; an empty action
                    ' becomes "Z".
                    Case "C"
                        ToolTxt.Value = strKeyVal(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKeyVal(2)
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
            ' The key fields are copied to Session so FnRetSessionVar and other readers of these
            ' keys can pick them up.
            Session("BrId") = CType(TXTBrId, TextBox).Text.ToString
            Session("CusID") = CType(TXTCusID, TextBox).Text.ToString
            ' OprtnTagTemp takes priority over evOprtnTag; an empty value counts as absent. Only
            ' the first letter is kept and "G" maps to "N", so "GX" gives "N" and "E1" gives "E".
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
            ' A "V" screen type forces view mode; otherwise the action stored by FnAsgnSessionVar
            ' is restored.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            ' The action is written into evOprtnTag before FnAssignToDataset runs.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    Public Function FnSaveValues()
        Dim StrResArr() As String
        Try
            ' The steps must stay in this order: form into dataset, timestamp, serialize, send;
            ' reply part 1 is parsed back into dsFlds, part 0 is returned, and the tasks run on
            ' the reloaded data.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrResArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrResArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrResArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnRetValues() As String
        Dim StrResArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The steps match FnSaveValues, but the request goes to FnFetchFrmDB.
            StrResArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrResArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrResArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetUnauthorised() As String
        Dim StrResArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The steps are the same as FnRetValues: the same fetch call and the same reload into
            ' dsFlds.
            StrResArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrResArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrResArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
