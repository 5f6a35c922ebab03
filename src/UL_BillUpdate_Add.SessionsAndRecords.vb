' Code-behind helpers for the bill update page. They carry screen context across postbacks in a
' hidden field, view state and session, map checkbox and DBNull values to strings, fill the month
' list, register task-group script and wrap every objOMan call. Each save, fetch and delete
' wrapper follows the same order: FnAssignToDataset, a fresh evDateTime stamp, serialising
' ColnEntVar and dsFlds to XML, the objOMan call, parsing element 1 of the reply back into those
' same collections, returning element 0, then FnExecuteTask(False). ProcRetKeyFldValFrmSes turns a
' delimited session string back into key fields and then drives the toolbar.
Imports WELNONO.FRW.Utility
Imports WELNONO.FrameWork.WebControls
Imports WELNONOFRW.FrameWork.WebUI
Imports WELNONO.UserAuthentication
Imports WELNONOFRW
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

    Private Function FnInitScrSessions()
        ' Rebuilds HdnPageQryStrVal as four pipe-separated parts in the fixed order
        ' MID|SCR|MPT|ACR, with no pipe after the last part. Each part comes from the query string
        ' when it is non-empty, otherwise from FnRetPageHdnVal on the previous hidden value. For
        ' example, a first request with ?MID=5&SCR=12&MPT=A&ACR=X gives "5|12|A|X".
        Try

            Dim HdnPageQryVal As String
            ' The old value is copied before the first overwrite, because every fallback must read
            ' the prior value and not the half-built new string.
            HdnPageQryVal = HdnPageQryStrVal.Value

            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(HdnPageQryVal, 1) & "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(HdnPageQryVal, 2) & "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(HdnPageQryVal, 3) & "|"
            End If

            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(HdnPageQryVal, 4)
            End If

            ' HdnStrTag takes the fourth part only when it is non-empty, so an empty ACR keeps the
            ' tag from earlier postbacks.
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        ' Ctrl is typed Object, so Checked is resolved late at run time. Any control exposing
        ' Checked works, and one without it throws, which is rethrown here.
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

    '''''' <summary>
    '''''' This function takes CtrlValue as parameter and set the CheckBox 
    '''''' control value
    '''''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Any value other than "Y", including "" or Nothing, leaves the control unchecked.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try

    End Function

    '''''' <summary>
    '''''' This function takes strValue (string) and StrType as parameter and checks DBNull value
    '''''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        ' The type name is trimmed and upper-cased, so " int32 " matches Int32. DBNull becomes ""
        ' for String and 0 for the numeric names. After the Replace calls the result is a trimmed
        ' string, so a numeric 0 comes back as "0", and embedded line breaks are removed rather
        ' than turned into spaces.
        Try
            Dim StrDType As String
            StrDType = UCase(Trim(StrType))
            Select Case StrDType
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            strValue = Replace(strValue, vbNewLine, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        ' A missing CHILD gives False, "YES" gives True and "NO" gives False. Any other value
        ' leaves IsChildPage as it was, and that value is still saved to ViewState so it survives
        ' postbacks.
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If

            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try

    End Function

    Private Function FnGetItAction()
        ' Session keys are prefixed with the screen id, which is the second part of the hidden
        ' value, so values from different screens stay apart. Only when both the parent toolbar
        ' action and the CALLED string exist is evOprtnTag set from the parent and the key fields
        ' restored.
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(ScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(Session(ScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    '' Function: FnOMTaskGroupsProp
    '' Purpose: Returns Toolbar Focus Opertaion Names of the .NET control.
    '' Arguments: dsFlds as DataSet.
    '' Created Date: 30/03/05/03/05
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Emits one FnTaskGroupsProp(...) script line per TBLOMTASK row with a non-empty CTLID,
        ' with the flags lower-cased. A row with CTLID TXTEmpNo, ENABLE N and VISIBLE Y starts
        ' "FnTaskGroupsProp('TXTEmpNo','n','y',". FOCUSTOCTRL is not part of the script, and the
        ' last non-empty one wins in ViewState. With no qualifying rows the result is Nothing,
        ' which the caller treats as "".
        Try
            Dim intCnt As Integer
            Dim strCtlid, strOMTaskGroup, strEnable, strVisible, StrReadOnly, strRowHide, strClearCtl, strFocusToCtrl As String
            Dim drTmp As DataRow

            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drTmp = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                strCtlid = ""
                strCtlid = Trim(FnChkDBNull(drTmp("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(drTmp("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(drTmp("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(drTmp("READONLY"), "String")))
                strRowHide = LCase(Trim(FnChkDBNull(drTmp("ROWHIDE"), "String")))
                strClearCtl = LCase(Trim(FnChkDBNull(drTmp("CLEARCTL"), "String")))
                strFocusToCtrl = Trim(FnChkDBNull(drTmp("FOCUSTOCTRL"), "String"))
                If Not strCtlid = "" Then
                    strOMTaskGroup = strOMTaskGroup & "FnTaskGroupsProp('" & strCtlid & "','" & strEnable & "','" & strVisible & "','" & StrReadOnly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If Not strFocusToCtrl = "" Then Me.ViewState("FocusToCtrl") = strFocusToCtrl
                End If
                drTmp = Nothing
            Next
            Return strOMTaskGroup
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        ' The script is kept in ViewState in both branches. The only difference is whether
        ' ProcRegStartOMTask is told that an "OMTask" startup script is already registered. Focus
        ' moves only after registration, and only when a FOCUSTOCTRL value was stored.
        Try
            Dim StrOMTask As String
            StrOMTask = FnOMTaskGroupsProp(dsFlds)
            If Not StrOMTask = "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, False)
                Else
                    Me.ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, True)
                End If
                If Me.ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(Me.ViewState("FocusToCtrl")))
                End If
            End If
        Catch ex As Exception
            Throw


        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        ' Looks up the DETAIL/Table element whose PageCtlName equals StrName and overwrites its
        ' first PageCtlCaption in xmlDoc in place. It returns ResValue only when that write
        ' happened, and otherwise returns strCaptn. An empty ResValue compares equal to Nothing
        ' here, so it is skipped as well.
        Try
            Dim xmlNd As System.Xml.XmlNodeList
            Dim xmlElem As System.Xml.XmlNode
            Dim SearchString As String
            Dim IsNodeThere As Boolean
            IsNodeThere = False
            If Not ResValue = Nothing Then

                SearchString = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlElem = xmlDoc.SelectSingleNode(SearchString)
                If Not IsNothing(xmlElem) Then
                    xmlNd = xmlElem.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNd.Count > 0 Then   'nodes in Collection


                        xmlNd.Item(0).InnerText = ResValue
                        IsNodeThere = True

                    End If
                End If

            End If

            If IsNodeThere Then
                Return ResValue
            Else
                Return strCaptn
            End If


        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        ' evOMSessionValue holds comma-separated "key|value" pairs. "A|1,B|2" sets
        ' Session("A")="1" and Session("B")="2". Empty entries, entries without a pipe and entries
        ' with an empty key are skipped, and any text after a second pipe is ignored.
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim StrArray() As String
                StrArray = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim IntCnt As Integer
                For IntCnt = 0 To StrArray.Length - 1
                    If Not StrArray(IntCnt) = "" Then
                        Dim StrArrAssgn(2) As String
                        StrArrAssgn = FnSplit(StrArray(IntCnt), "|")
                        If Not StrArrAssgn(0) = "" AndAlso StrArrAssgn.Length > 1 Then
                            Session(StrArrAssgn(0)) = StrArrAssgn(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        ' Thin wrapper over VB Split, so an empty Value yields a single-element array holding ""
        ' rather than an empty array.
        Try
            Dim strArray() As String
            strArray = Split(Value, Splitter)
            Return strArray
        Catch
            Throw
        End Try
    End Function

    '' Function: FnCtlSpecTasks
    '' Purpose: Invoke events specific for controls
    '' Arguments: none
    '' Created Date: 30/11/04
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' CBOMonth is the only control ID handled, and any other ID does nothing.
            Select Case CtlID
                Case "CBOMonth"
                    FnFillcombo(CBOMonth, "Month")

            End Select
        Catch
            Throw

        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        ' The first "#"-separated part of a pending toolbar change names the mode it belongs to.
        ' On a normal call, a change made for a mode other than the current ToolTxt is parked in
        ' ViewState and the hidden field is cleared. On the error-message path, a parked change is
        ' moved back to the hidden field once ToolTxt again matches its mode.
        Try
            If IsFrmErrMsg = False Then
                If Not Me.HdnDynTlBrChange.Value = "" Then
                    Dim arrTmpArr() As String
                    arrTmpArr = Split(HdnDynTlBrChange.Value, "#")
                    If Not arrTmpArr(0) = ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If

                End If
            Else
                If Me.ViewState("DynTlBar") <> "" Then
                    Dim arrTmpArr() As String
                    arrTmpArr = Split(CStr(Me.ViewState("DynTlBar")), "#")
                    If arrTmpArr(0) = ToolTxt.Value Then
                        Me.HdnDynTlBrChange.Value = CStr(Me.ViewState("DynTlBar"))
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        '****************************************************************************************************
        '*   Description	    :   Function to Fill the Combo Box
        '*   Created		    :   18-10-2004
        '*   Input	            :   ctrlName - name of the control,
        '*                          strPurpose - purpose of the list to be filled
        '****************************************************************************************************
        Try
            Dim StrSelect As String = "<Select>"
            Dim StrPrevVal As String = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsList As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelect = ctrlName.SelectedItem.Text
                StrPrevVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If dsList.Tables.Count > 0 Then
                Dim dtList As DataTable = dsList.Tables(0)

                If dtList.Rows.Count > 0 Then

                    Dim i As Int32
                    Dim RowCnt As Integer = dtList.Rows.Count - 1

                    For i = 0 To RowCnt

                        If dtList.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CStr(dtList.Rows(i).Item(0)), CStr(dtList.Rows(i).Item(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(dtList.Rows(i).Item(0)), CStr(dtList.Rows(i).Item(0))))
                        End If


                    Next
                End If
                dtList = Nothing
            End If
            ' The earlier selection is restored by value, not by text. If that value is gone from
            ' the new list, the "<Select>" entry stays selected.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrPrevVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrPrevVal, "String")).Selected = True

        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        ' Parts 0 and 1 of the StrSeperator-split string are not read here. Part 2 is the mode,
        ' and parts 3 to 7 fill branch, employee number, year, month and designation in that
        ' order. The month is selected only if its value already exists in CBOMonth, so the list
        ' must be filled first.
        Try
            Dim intCnt As Integer
            Dim StrCurFuncality As String
            Dim StrArray() As String
            StrArray = Split(KeyWords, StrSeperator)

            ' Looping from 3 under a Select lets a short string fill only the fields it carries.
            ' Five parts fill branch and employee number only, and parts beyond 7 are ignored.
            For intCnt = 3 To StrArray.Length - 1
                Select Case intCnt
                    Case 3
                        CType(TXTBranchID, TextBox).Text = StrArray(3).ToString
                    Case 4
                        CType(TXTEmpNo, TextBox).Text = StrArray(4).ToString
                    Case 5
                        CType(TXTYear, TextBox).Text = StrArray(5).ToString
                    Case 6
                        Dim MonthItem As ListItem = CBOMonth.Items.FindByValue(StrArray(6).ToString)
                        If Not IsNothing(MonthItem) Then
                            CBOMonth.ClearSelection()
                            MonthItem.Selected = True
                        End If
                    Case 7
                        CType(TXTDesig, TextBox).Text = StrArray(7).ToString
                End Select
            Next
            If StrArray.Length > 2 Then
                StrCurFuncality = StrArray(2)
                Select Case StrCurFuncality
                    ' Mode "C" keeps "C" in ToolTxt but runs the toolbar as "M", while an empty
                    ' mode is treated as "Z".
                    Case "C"
                        ToolTxt.Value = StrArray(2)

                        FnToolbarActions("M", True)

                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArray(2)
                        FnToolbarActions(ToolTxt.Value, True)


                End Select
            Else
                ' With fewer than three parts, ToolTxt becomes "Z" without FnToolbarActions being called.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function
    Public Function FnAsgnSessionVar()
        ' Saves the first character of the operation tag as Session("ParentPgAction"), preferring
        ' ViewState("OprtnTagTemp") over the evOprtnTag column. A leading "G" is stored as "N", so
        ' "GX" gives "N" and "E1" gives "E".
        Try

            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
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
        ' View-type screens are forced to "V". Otherwise the mode saved by FnAsgnSessionVar is
        ' restored, and then pushed into evOprtnTag and the dataset so later serialisation sees
        ' it.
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

    Public Function FnSaveValues()
        Try
            'Sets value to database fields by calling the No of fields 

            Dim StrRsltArr() As String

            ' FnAssignToDataset must run before serialisation so that values posted from the
            ' controls are in dsFlds. Each call also stamps a fresh evDateTime.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRsltArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Parsing element 1 back into ColnEntVar and dsFlds lets the page see the values
            ' returned by the server. Element 0 is the function's result.
            objXmlMsg.FuncGetXMLString(StrRsltArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrRsltArr(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try

    End Function

    Public Function FnRetValues() As String
        ' Same sequence as FnSaveValues but through FnFetchFrmDB. FnGetUnauthorised,
        ' FnGetHistoryValues and FnGetDraftValues have this exact body, so what each one fetches
        ' depends only on what is already in ColnEntVar and dsFlds.
        Try
            'Sets value to database fields by calling the No of fields 
            Dim StrRsltArr() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRsltArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRsltArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrRsltArr(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try

    End Function
    Public Function FnGetUnauthorised() As String
        ' Identical to FnRetValues, and the fetch type depends on the operation tag and fields set
        ' earlier.
        Try
            'Sets value to database fields by calling the No of fields 
            Dim StrRsltArr() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRsltArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRsltArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrRsltArr(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try

    End Function
    Public Function FnGetHistoryValues() As String
        ' Identical to FnRetValues. FnExecuteTask(False) runs only after the reply has been parsed
        ' back into the page state.
        Try
            'Sets value to database fields by calling the No of fields 
            Dim StrRsltArr() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRsltArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRsltArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrRsltArr(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try

    End Function
    Public Function FnGetDraftValues() As String
        ' Identical to FnRetValues, and the returned string is element 0 of the objOMan reply.
        Try
            'Sets value to database fields by calling the No of fields 
            Dim StrRsltArr() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRsltArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRsltArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrRsltArr(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try

    End Function
    Public Function FnDeleteValues() As String
        ' Same sequence through FnDeleteFrmDB. The key fields in dsFlds, filled by
        ' FnAssignToDataset, choose the row.
        Try
            'Delete a existing row in the table
            Dim StrRsltArr() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRsltArr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRsltArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrRsltArr(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try

    End Function
End Class
