' Keeps the asset screen's context across postbacks and runs its server round-trips. The query
' string, or the previous hidden value, rebuilds HdnPageQryStrVal, and later code reads the screen
' id from that field. FnGetItAction then uses the id as a prefix for Session keys, so
' FnInitScrSessions must run first. Each record action copies control values into dsFlds with
' FnAssignToDataset, stamps evDateTime and serialises dsFlds with ColnEntVar through objXmlMsg. It
' sends that XML through objOMan, parses the returned XML back into the same dataset, then calls
' FnExecuteTask. ViewState and Session hold the toolbar state, the task-group script, the focus
' target and the parent action between requests.
Imports System.Math
Imports System.Web
Imports TTclsWeb
Imports TTSession
Imports TTcls
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HTmlControls
Imports System.Web.Services
Imports TTCalendar
Imports TTclsDateXml
Imports TTXMLMessage
Imports WELNONOFRW
Imports TTDateWeb
Imports WELNONOFRW.FRW

Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "


    ''' <summary>
    ''' Builds HdnPageQryStrVal as four '|'-separated pieces: MID, SCR, MPT and ACR. Each piece
    ''' comes from the query string when present; otherwise it comes from FnRetPageHdnVal on the
    ''' previous hidden value, at position 1 to 4. For example, MID=M1, SCR=S1, MPT=P1 and ACR=A1
    ''' give "M1|S1|P1|A1".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim strPrevQryStr As String
            ' The old value is saved before the field is overwritten, because every fallback below
            ' reads from it.
            strPrevQryStr = HdnPageQryStrVal.Value 'Function not used for each save trip.Changes only when the page is changed thru the parent page 
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevQryStr, 1) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 3) & "|"
            End If

            ' The fourth piece gets no trailing separator, so a full value holds exactly three '|'
            ' characters.
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 4)
            End If

            ' HdnStrTag is only replaced when the fourth piece is non-empty; otherwise it keeps
            ' whatever it already held.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads Checked late-bound, so any control exposing Checked works. An object without it fails
    ''' at run time, and the error is rethrown. The result is "Y" when checked and "N" otherwise.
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
    ''' Only the exact value "Y" checks the control. Any other value, including empty or Nothing,
    ''' unchecks it.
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
    'DEV6.0 (12 sep)'
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        ' For "String", a DBNull becomes "". For the four numeric type names it becomes 0. The
        ' type name is trimmed and upper-cased first, so " int32 " matches. Other type names skip
        ' the null substitution. The value is then handled as text, so DBNull with "Int32" comes
        ' back as "0".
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
            ' CRLF pairs are removed before lone CR and LF. Line breaks are deleted rather than
            ' replaced, so "a" CRLF "b" becomes "ab".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    'Add 17 Sep
    Private Function FnVerifyChildPage()
        ' CHILD=YES sets IsChildPage True, and a missing CHILD or CHILD=NO sets it False. Any
        ' other value leaves the current flag unchanged. The result is kept in ViewState for later
        ' postbacks.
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

#End Region

    ''' <summary>
    ''' Reads the screen id from the second piece of HdnPageQryStrVal. The work below only happens
    ''' when both the id-prefixed PrntTlBarAXN and CALLED Session entries exist. The parent toolbar
    ''' action then becomes evOprtnTag, and the CALLED string fills the key fields and toolbar.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String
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

    ''' <summary>
    ''' Turns each TBLOMTASK row that has a CTLID into one FnTaskGroupsProp(...) script call, ending
    ''' each call with CRLF. The ENABLE, VISIBLE, READONLY, ROWHIDE and CLEARCTL flags are passed
    ''' lower-cased in that order. For example, CTLID TXTBrID with Y,Y,N,N,N gives
    ''' FnTaskGroupsProp('TXTBrID','y','y','n','n','n').
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim lintCount As Int32
            Dim lintRow As Int32
            Dim drDataRow As DataRow
            Dim strCtlId, strCommand, StrEnDisp, StrVisDisp, StrRdDisp, StrClearCtl, StrFocusToCtrl, strRowHide As String

            ' An empty table gives -1, so the loop never runs. The result is then Nothing, which
            ' the caller's comparison with "" treats as empty.
            lintCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1

            For lintRow = 0 To lintCount
                drDataRow = dsFlds.Tables("TBLOMTASK").Rows(lintRow)

                strCtlId = ""
                strCtlId = Trim(FnChkDBNull(drDataRow("CTLID"), "String"))
                StrEnDisp = LCase(Trim(FnChkDBNull(drDataRow("ENABLE"), "String")))
                StrVisDisp = LCase(Trim(FnChkDBNull(drDataRow("VISIBLE"), "String")))
                StrRdDisp = LCase(Trim(FnChkDBNull(drDataRow("READONLY"), "String")))
                strRowHide = LCase(Trim(FnChkDBNull(drDataRow("ROWHIDE"), "String")))
                StrClearCtl = LCase(Trim(FnChkDBNull(drDataRow("CLEARCTL"), "String")))
                ' The focus target keeps its original case, unlike the flags, because SetFocus
                ' later receives it as is.
                StrFocusToCtrl = Trim(FnChkDBNull(drDataRow("FOCUSTOCTRL"), "String"))

                If Not strCtlId = "" Then
                    strCommand = strCommand & "FnTaskGroupsProp('" & strCtlId & "','" & StrEnDisp & "','" & StrVisDisp & "','" & StrRdDisp & "','" & strRowHide & "','" & StrClearCtl & "')" & vbCrLf
                    If Not StrFocusToCtrl = "" Then
                        ' When several rows name a focus target, the last non-empty one wins.
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
                drDataRow = Nothing
            Next

            Return strCommand

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Stores the generated script in ViewState and registers it through ProcRegStartOMTask. The
    ''' second argument is True only when a startup script named "OMTask" is already registered.
    ''' Focus then moves to FocusToCtrl if ViewState holds one, which may have been set on an
    ''' earlier request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroups As String
            strOMTaskGroups = FnOMTaskGroupsProp(dsFlds)
            If Not strOMTaskGroups = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strOMTaskGroups
                    ProcRegStartOMTask(strOMTaskGroups, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroups
                    ProcRegStartOMTask(strOMTaskGroups, True)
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
    ''' Finds the DETAIL/Table row whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue, changing xmlDoc in place. ResValue is returned only when that
    ''' update happened; otherwise strCaptn comes back unchanged. An empty ResValue counts as
    ''' Nothing here, so it never replaces a caption.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnFound As Boolean
            blnFound = False
            If ResValue <> Nothing Then
                Dim xmlNdList As System.Xml.XmlNodeList
                Dim xmlNd As System.Xml.XmlNode
                Dim StrNodeToFind As String
                StrNodeToFind = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(StrNodeToFind)

                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If Not blnFound Then
                Return strCaptn
            Else
                Return ResValue
            End If
        Catch
            Throw
        End Try

    End Function

    Private Function FnAssgnSessValFrmOM()
        '** Function will create a Session Object based on the SessionData received from the OM 
        '** The key to be used will be assigned as the SessionType string.Following the key will be the SessionValue
        '** Example SessionData will be PLP_VMPBILLS|CALLED,PLP_VMPBILLS|OBSTRAT(Which is a GridName_ColumnName | Value pair) 
        '** The pair will be seperated by a , 
        Try
            ' Only the first two '|' parts of an entry are used. For example, "a|b|c" stores "b"
            ' under Session("a").
            Dim strToken, StrRtnSplitValue(), StrRtnValue() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrRtnValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intCount As Integer = 0 To StrRtnValue.Length - 1
                    strToken = StrRtnValue(intCount)
                    If strToken <> "" Then
                        ReDim StrRtnSplitValue(2)
                        StrRtnSplitValue = FnSplit(strToken, "|")
                        ' Entries with no '|' or with an empty key are skipped, so a stray comma
                        ' or a bare name leaves Session untouched.
                        If StrRtnSplitValue(0) <> "" AndAlso StrRtnSplitValue.Length > 1 Then
                            Session(StrRtnSplitValue(0)) = StrRtnSplitValue(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper over Split. An empty Value yields a single empty element rather than an empty
    ''' array, which is why callers check each token for "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim strRtnValue() As String
            strRtnValue = Split(Value, Splitter)
            Return strRtnValue
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' CBOAssetType is the only control with special handling: it is refilled from the "ASSET"
    ''' list. Any other id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOAssetType"
                    FnFillcombo(CBOAssetType, "ASSET")

            End Select

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in two directions on the pending toolbar change, whose first '#' piece is an action
    ''' code. Normally, a change whose action differs from ToolTxt is moved into ViewState and the
    ''' hidden field is cleared. On the error path, a stored change is put back only when its action
    ''' equals the current ToolTxt. For example, "M#x" stored while ToolTxt was "A" is restored once
    ''' ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strtoken() As String
            Dim strtoken1() As String
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    strtoken = Split(HDNDynTlBrChange.Value, "#")
                    If strtoken(0) <> Me.ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    strtoken1 = Split(ViewState("DynTlBar"), "#")
                    If strtoken1(0) = Me.ToolTxt.Value Then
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
    ''' Remembers the current selection, reloads the list and then reselects the same value if it
    ''' still exists. evDateTime is stamped before dsFlds is serialised into the list request.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsList As DataSet
            Dim strlistitem As String
            Dim strlistvalue As String
            strlistitem = "<Select>"
            strlistvalue = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, _
                    objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If Not IsNothing(ctrlName.SelectedItem) Then
                strlistitem = ctrlName.SelectedItem.Text
                strlistvalue = ctrlName.SelectedItem.Value

            End If
            ctrlName.Items.Clear()
            ' The placeholder always comes first with an empty value. When nothing was selected
            ' before, the empty value is looked up again and the placeholder ends up selected.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                Dim dtTable As DataTable
                dtTable = dsList.Tables(0)

                If dtTable.Rows.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To dtTable.Rows.Count - 1
                        If (dtTable.Columns.Count > 1) Then
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value; with one column, column 0 serves as both.
                            ctrlName.Items.Add(New ListItem(dtTable.Rows(i)(0), dtTable.Rows(i)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTable.Rows(i)(0), dtTable.Rows(i)(0)))
                        End If
                    Next
                End If
                dtTable = Nothing
            End If
            Dim liSelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strlistvalue, "String"))
            If Not liSelItem Is Nothing Then liSelItem.Selected = True
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Splits the key string on StrSeperator. Pieces 3, 4 and 5 go to TXTBrID, TXTPrdID and
    ''' TXTAccountID; missing pieces leave those boxes unchanged, and extra pieces are ignored.
    ''' Piece 2 picks the toolbar action. For example, [x, y, "C", "B1", "P1"] sets TXTBrID to B1
    ''' and TXTPrdID to P1, sets ToolTxt to "C" and runs FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrToken() As String
            Dim StrVal As String
            Dim intCount As Integer

            StrToken = Split(KeyWords, StrSeperator)
            For intCount = 3 To StrToken.Length - 1
                Select Case intCount
                    Case 3
                        CType(TXTBrID, TextBox).Text = StrToken(3).ToString
                    Case 4
                        CType(TXTPrdID, TextBox).Text = StrToken(4).ToString
                    Case 5
                        CType(TXTAccountID, TextBox).Text = StrToken(5).ToString
                    Case Else
                End Select
            Next

            If StrToken.Length > 2 Then
                StrVal = StrToken(2)
                Select Case StrVal
                    Case "C"
                        ToolTxt.Value = StrToken(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrToken(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three pieces, ToolTxt becomes "Z" but FnToolbarActions is not
                ' called, unlike the empty-action case above.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Takes the first character of ViewState OprtnTagTemp when it is set, otherwise of evOprtnTag.
    ''' "G" is stored as "N", and the character goes into Session("ParentPgAction") for
    ''' FnRetSessionVar to read back.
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
    ''' Screen type "V" always forces action "V"; any other type restores the stored parent action.
    ''' The result is written to evOprtnTag and pushed into the dataset with FnAssignToDataset.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False) 'To set Parent group 
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Controls are copied into the dataset before the timestamp is set and the XML is built.
    ''' strArr(1) is the reply XML, parsed back into ColnEntVar and dsFlds, and strArr(0) is
    ''' returned. FnExecuteTask then runs on the refreshed data; if the server call throws, it is
    ''' skipped.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArr() As String
            strArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch path as the save, but through FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArr() As String
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The call is identical to FnRetValues, so what is fetched depends only on the values already
    ''' in dsFlds and ColnEntVar, such as evOprtnTag.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArr() As String
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch. The history request differs only through the dataset state the caller set
    ''' up beforehand.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArr() As String
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch. The draft request differs only through the dataset state set before the
    ''' call.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArr() As String
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round-trip through FnDeleteFrmDB. The reply still refreshes dsFlds and runs
    ''' FnExecuteTask.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArr() As String
            strArr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
End Class
