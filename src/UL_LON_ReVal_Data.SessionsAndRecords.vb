' Helper code for a web form page that moves values between page controls, query string, Session,
' ViewState and the dataset dsFlds. Save, fetch and delete requests all follow one order: copy the
' controls into dsFlds, stamp evDateTime, serialize dsFlds to XML for objOMan, load the reply XML
' back into dsFlds, then run FnExecuteTask(False). The TBLOMTASK rows in dsFlds become client
' script lines that switch controls on or off and pick the focus control. Key fields and toolbar
' actions are taken from the CALLED session string or the CHILD query value, and ToolTxt and the
' evOprtnTag column carry the current action between these methods.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Xml


Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    '======================================================================================''
    '======================================================================================''
    '/'Declaration of controls--TranConn

#End Region

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked member works. An object without one fails
    ''' at run time, and the error is rethrown. Checked maps to "Y" and unchecked to "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked() = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns a trimmed string with every line break removed. A DBNull value becomes "" for
    ''' "String" and 0 (so "0") for the four numeric type names. For example, "A" &amp; vbCrLf &amp;
    ''' " B " gives "A B".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)

        Try
            ' The type name is trimmed and upper-cased before the match, so " string" and "STRING"
            ' both take the String branch.
            Select Case UCase(Trim(CType(StrType, String)))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select

            ' CR+LF pairs are removed before lone CR and LF. Nothing is put in their place, so the
            ' text on either side of a break joins up directly.
            strValue = Replace(CType(strValue, String), Chr(13) & Chr(10), "")
            strValue = Replace(CType(strValue, String), Chr(13), "")
            strValue = Replace(CType(strValue, String), Chr(10), "")

            Return Trim(CType(strValue, String))
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact values "YES" and "NO" change IsChildPage, and a missing CHILD key means
    ''' False. Any other value leaves IsChildPage as it was, and that value is still stored in
    ''' ViewState.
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
    ''' Both session entries must exist under the key prefix, or nothing happens. The operation tag
    ''' is set before the key string is replayed, because replaying it may fire a toolbar action.
    ''' </summary>
    Private Function FnGetItAction()
        Dim strQryStrKeys As String
        Try
            strQryStrKeys = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strQryStrKeys & "PrntTlBarAXN") Is Nothing Then Exit Function
            If Session(strQryStrKeys & "CALLED") Is Nothing Then Exit Function
            FnChangeColValues("evOprtnTag", CStr(Session(strQryStrKeys & "PrntTlBarAXN")), False)
            Call ProcRetKeyFldValFrmSes(CStr(Session(strQryStrKeys & "CALLED")))
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one FnTaskGroupsProp(...) script line per TBLOMTASK row with a non-empty CTLID. The
    ''' flags are lower-cased and the id keeps its case, so a row "TXTROI","N" with the other flags
    ''' empty gives FnTaskGroupsProp('TXTROI','n','','','',''). Rows without a CTLID are skipped
    ''' entirely, their focus value included. With no usable rows strMsg stays Nothing, which VB
    ''' compares as equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim intLastRowIndex, intRow As Integer
        Dim strMsg As String
        Try
            intLastRowIndex = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intRow = 0 To intLastRowIndex
                Dim drowCurr As DataRow
                Dim strCtlID, strcntrlEnable, strcntrlVisible, strCntrlRdonly, strCntrlHide, strCntrlFocus, strCntrlClear As String
                drowCurr = dsFlds.Tables("TBLOMTASK").Rows(intRow)
                strCtlID = ""
                strCtlID = Trim(FnChkDBNull(drowCurr.Item("CTLID"), "String"))
                strcntrlEnable = LCase(Trim(FnChkDBNull(drowCurr.Item("ENABLE"), "String")))
                strcntrlVisible = LCase(Trim(FnChkDBNull(drowCurr.Item("VISIBLE"), "String")))
                strCntrlRdonly = LCase(Trim(FnChkDBNull(drowCurr.Item("READONLY"), "String")))
                strCntrlHide = LCase(Trim(FnChkDBNull(drowCurr.Item("ROWHIDE"), "String")))
                strCntrlClear = LCase(Trim(FnChkDBNull(drowCurr.Item("CLEARCTL"), "String")))
                strCntrlFocus = Trim(FnChkDBNull(drowCurr.Item("FOCUSTOCTRL"), "String"))
                If strCtlID <> "" Then
                    strMsg = strMsg & "FnTaskGroupsProp('" & strCtlID & "','" & strcntrlEnable & "','" & strcntrlVisible & "','" & strCntrlRdonly & "','" & strCntrlHide & "','" & strCntrlClear & "')" & vbCrLf

                    ' Each row with a focus control overwrites the ViewState entry and calls
                    ' SetFocus again, so the last such row wins.
                    If strCntrlFocus <> "" Then
                        ViewState("FocusToCtrl") = strCntrlFocus
                        SetFocus(strCntrlFocus)
                    End If
                End If
            Next

            Return strMsg
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script text is stored in ViewState on both paths. The only difference is the flag passed
    ''' when a startup script named "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Dim strMsg As String
        Try
            strMsg = FnOMTaskGroupsProp(dsFlds)
            If strMsg <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strMsg
                    Call ProcRegStartOMTask(strMsg, False)
                Else
                    ViewState("OMTaskGroup") = strMsg
                    Call ProcRegStartOMTask(strMsg, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the first DETAIL/Table element whose PageCtlName equals StrName and overwrites its
    ''' first PageCtlCaption with ResValue, changing xmlDoc in place. ResValue is returned only when
    ''' that write happened, otherwise strCaptn is returned. Because VB treats "" as equal to
    ''' Nothing, an empty ResValue also skips the lookup.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim tempNodeList As XmlNodeList
        Dim tempNode As XmlNode
        Dim xPath As String
        Dim blnRwExstThr As Boolean

        Try
            blnRwExstThr = False
            If ResValue <> Nothing Then

                'Row with taskxmldoc pass dsxml
                xPath = "DETAIL" & "/Table" & "[PageCtlName='" & StrName & "']" & "/PageCtlName"
                tempNode = xmlDoc.SelectSingleNode(xPath)

                If Not (IsNothing(tempNode)) Then
                    tempNodeList = tempNode.ParentNode.SelectNodes("PageCtlCaption")
                    If tempNodeList.Count > 0 Then
                        tempNodeList.Item(0).InnerText = ResValue
                        blnRwExstThr = True
                    End If
                End If
            End If
            If blnRwExstThr = True Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated name|value pairs, each written to Session. "A|1,B|2"
    ''' sets Session("A")="1" and Session("B")="2". Entries that are empty, have no "|" or have an
    ''' empty name are skipped, and anything after a second "|" is ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Dim intMinRow, intMaxRow As Integer
        Dim arrstrSession() As String
        Dim arrSingleSess(2) As String
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                arrstrSession = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intMaxRow = arrstrSession.Length - 1
                For intMinRow = 0 To intMaxRow
                    If arrstrSession(intMinRow) <> "" Then
                        arrSingleSess = FnSplit(arrstrSession(intMinRow), "|")
                        If arrSingleSess(0) <> "" AndAlso arrSingleSess.Length > 1 Then
                            Session(arrSingleSess(0)) = arrSingleSess(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper over VB Split. An empty Value yields a one-element array holding "", not an
    ''' empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim strarr() As String
            strarr = Split(Value, Splitter)
            Return strarr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The ids are matched case-sensitively, so "CBOcersai" must arrive in exactly that case. Any
    ''' other id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID

                Case "CBOSATIS"
                    FnFillcombo(CBOSATIS, "IntVar")

                Case "CBOcersai"
                    FnFillcombo(CBOCersai, "Cersai")
                Case "CBOProperty"
                    FnFillcombo(CBOProperty, "Property")

            End Select

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The normal path keeps the pending toolbar change HdnDynTlBrChange only when its first "#"
    ''' field differs from ToolTxt. It moves the value into ViewState and clears the hidden field,
    ''' so "M#…" is kept while ToolTxt is "S". The error-message path does the reverse: it restores
    ''' the saved value when its first field matches ToolTxt and then empties ViewState.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim arrHdnVal() As String
        Dim arrViewStateVal() As String
        Try
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    arrHdnVal = Split(HdnDynTlBrChange.Value, "#")
                    If arrHdnVal(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    arrViewStateVal = Split(ViewState("DynTlBar"), "#")
                    If arrViewStateVal(0) = ToolTxt.Value Then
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
    ''' The list items come from objOMan for strPurpose, and the request is built from the whole
    ''' dsFlds with a fresh timestamp. The current selection is remembered, the list is rebuilt with
    ''' a "&lt;Select&gt;" item whose value is "", and the old value is selected again if it is
    ''' still in the new list.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim FillData As DataSet
        Dim strFirstfilItmText As String = "<Select>"
        Dim strCurSelVal As String
        Dim intMaxRow, intMinRow As Integer
        strCurSelVal = ""
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            FillData = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strFirstfilItmText = ctrlName.SelectedItem.Text
                strCurSelVal = ctrlName.SelectedItem.Value()
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If FillData.Tables.Count > 0 Then
                With FillData.Tables(0)
                    If .Rows.Count > 0 Then
                        For intMinRow = 0 To .Rows.Count - 1
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value. A single column is used for both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(intMinRow).Item(0), .Rows(intMinRow).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(intMinRow).Item(0), .Rows(intMinRow).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strCurSelVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strCurSelVal, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' KeyWords is split on StrSeperator. Field 3 fills TXTBrID and field 5 fills TXTAcctID, each
    ''' only if the string has that many fields. Field 2 picks the toolbar action. With separator
    ''' "|", "a|b|C|101|x|5001" sets branch 101 and account 5001, stores "C" in ToolTxt and fires
    ''' action "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim strarr() As String
        Dim LastIndex As Integer
        Dim intColCount As Integer

        Try
            strarr = Split(KeyWords, StrSeperator)
            LastIndex = strarr.Length - 1
            For intColCount = 3 To LastIndex
                Select Case intColCount
                    Case 3 : TXTBrID.Text = strarr(3).ToString
                    Case 5 : TXTAcctID.Text = strarr(5).ToString
                End Select
            Next

            '---getting toolbar action and fire it

            If strarr.Length > 2 Then
                Select Case strarr(2)
                    ' "C" is kept in ToolTxt but fired as "M". An empty action field is fired as
                    ' "Z".
                    Case "C"
                        ToolTxt.Value = strarr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strarr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With two fields or fewer, ToolTxt is set to "Z" but no toolbar action is fired.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first character of the operation tag is stored for the parent page, with "G" mapped to
    ''' "N". The ViewState value OprtnTagTemp is preferred. An empty one counts as Nothing in VB, so
    ''' the evOprtnTag column is used instead.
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
    ''' Reverses FnAsgnSessionVar by putting the stored action back into ToolTxt and evOprtnTag and
    ''' then copying the controls into dsFlds.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            ToolTxt.Value = CType(Session("ParentPgAction"), String)
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            Call FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Element 0 of the reply is returned as the message. Element 1 is XML loaded back into dsFlds
    ''' and the entity collection, replacing the values just sent, before the follow-up tasks run.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function


    ''' <summary>
    ''' Same sequence as FnSaveValues, but it goes through FnFetchFrmDB, so dsFlds ends up holding
    ''' the fetched record.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function
    ''' <summary>
    ''' The body matches FnRetValues, so the request differs only by what dsFlds and ColnEntVar
    ''' already hold when it is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function
    ''' <summary>
    ''' The body matches FnRetValues, so the request differs only by what dsFlds and ColnEntVar
    ''' already hold when it is called.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues, so the request differs only by what dsFlds and ColnEntVar
    ''' already hold when it is called.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Same sequence through FnDeleteFrmDB. The reply XML still reloads dsFlds afterwards.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL that holds four tables with one row each.
    ''' Each row is added before its columns, so every field starts as DBNull, which FnChkDBNull
    ''' turns into "". As a result, the starting TBLOMTASK row has an empty CTLID, and
    ''' FnOMTaskGroupsProp produces no script for it.
    ''' </summary>
    Public Function FnInitDataset()
        Dim dstbleColls As DataColumnCollection
        Dim drowNewRow As DataRow
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("SAM_tERT")
            drowNewRow = dsFlds.Tables("SAM_tERT").NewRow()
            dsFlds.Tables("SAM_tERT").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("SAM_tERT").Columns

            With dstbleColls
                .Add("DBrID", GetType(System.String))
                .Add("BrID", GetType(System.String))
                .Add("DPrdID", GetType(System.String))
                .Add("PrdID", GetType(System.String))
                .Add("DAcctID", GetType(System.String))
                .Add("AcctID", GetType(System.String))
                .Add("Attachnew", GetType(System.String))
                .Add("TXTSanctDt", GetType(System.String))
                .Add("TXTSancAmt", GetType(System.String))
                .Add("TXTROI", GetType(System.String))
                .Add("TXTRemarks", GetType(System.String))
            End With
            'End Of Table SAM_tERT 

            'Designer-genetated table TBLCONTROL used for Controlling Screen Usage 
            'and referring Screen specific data belore doing any task.
            dsFlds.Tables.Add("TBLCONTROL")
            drowNewRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("TBLCONTROL").Columns
            With dstbleColls
                .Add("OprBrID", GetType(System.String))
            End With
            ''END of Table TBLCONTROL----------------------------------------------------')

            'Designer-genetated table TBLCONTROLDEF used for Controlling Screen Usage 
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drowNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dstbleColls
                .Add("HDU_PK_ID", GetType(System.String))
                .Add("URL", GetType(System.String))
                .Add("DynTlBrChange", GetType(System.String))
            End With
            'End Of Table TBLCONTROLDEF


            'Designer-genetated OMTASK table used for refering entity in OM
            dsFlds.Tables.Add("TBLOMTASK")
            drowNewRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("TBLOMTASK").Columns
            With dstbleColls
                .Add("CTLID", GetType(System.String))
                .Add("ENABLE", GetType(System.String))
                .Add("VISIBLE", GetType(System.String))
                .Add("READONLY", GetType(System.String))
                .Add("ROWHIDE", GetType(System.String))
                .Add("CLEARCTL", GetType(System.String))
                .Add("FOCUSTOCTRL", GetType(System.String))
            End With
            'End Of Table OMTABLE
        Catch
            Throw
        End Try
    End Function

End Class
