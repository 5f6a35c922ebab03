' The page builds client script from per-control task rows, moves values between the page,
' ViewState and Session, and sends its field dataset to objOMan as XML for save, fetch and delete.
' FnInitDataset builds dsFlds, the DETAIL dataset with one empty row per table, which the data
' methods serialise through objXmlMsg together with ColnEntVar. FnAsgnSessionVar stores an action
' letter in Session("ParentPgAction"). FnRetSessionVar reads that letter back, with BrID and
' CusID, to put ToolTxt and the toolbar back into that state.
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Turns each TBLOMTASK row whose trimmed CTLID is not empty into one line
    ''' FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clear') ending in CRLF. The
    ''' id is only trimmed, while the flags are also lower-cased. For example, CTLID " TxtA " with
    ''' ENABLE "True" and the other columns empty gives FnTaskGroupsProp('TxtA','true','','','','').
    ''' The result is an empty string when no row has an id.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As System.Data.DataSet) As String
        Try
            Dim Str As String = String.Empty
            Dim count As Integer
            Dim EnableContrl As String
            Dim VisibleContrl As String
            Dim ReadOnlyContrl As String
            Dim RowHideContrl As String
            Dim ClearContrl As String
            Dim CtrlId As String
            Dim FocusToCtrl As String
            For count = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").Rows(count)
                CtrlId = ""
                CtrlId = Trim(FnChkDBNull(dr.Item("CTLID"), "String"))
                EnableContrl = LCase(Trim(FnChkDBNull(dr.Item("ENABLE"), "String")))
                VisibleContrl = LCase(Trim(FnChkDBNull(dr.Item("VISIBLE"), "String")))
                ReadOnlyContrl = LCase(Trim(FnChkDBNull(dr.Item("READONLY"), "String")))
                RowHideContrl = LCase(Trim(FnChkDBNull(dr.Item("ROWHIDE"), "String")))
                ClearContrl = LCase(Trim(FnChkDBNull(dr.Item("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(dr.Item("FOCUSTOCTRL"), "String"))
                If CtrlId <> "" Then
                    Str = Str & "FnTaskGroupsProp('" & CtrlId & "','" & _
                    EnableContrl & "','" & VisibleContrl & "','" & ReadOnlyContrl & "','" & _
                    RowHideContrl & "','" & ClearContrl & "')" & vbCrLf
                    ' FOCUSTOCTRL is only honoured on rows that have an id. When several rows name
                    ' a focus target, ViewState("FocusToCtrl") keeps the last one.
                    If FocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = FocusToCtrl
                        SetFocus(FocusToCtrl)
                    End If
                End If
                dr = Nothing
            Next
            Return Str
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Does nothing when no script lines were produced. Otherwise the script is kept in
    ''' ViewState("OMTaskGroup") and handed to ProcRegStartOMTask. The second argument is True only
    ''' when a startup script under the key "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As System.Data.DataSet)
        Try
            Dim StrTaskGroups As String = FnOMTaskGroupsProp(dsFlds)
            If StrTaskGroups <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrTaskGroups
                    ProcRegStartOMTask(StrTaskGroups, False)
                Else
                    ViewState("OMTaskGroup") = StrTaskGroups
                    ProcRegStartOMTask(StrTaskGroups, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption child with ResValue, changing xmlDoc in place. It returns ResValue only when
    ''' that write happened, and otherwise returns strCaptn unchanged. A ResValue of Nothing or ""
    ''' compares equal to Nothing in VB string comparison, so it is skipped. For example, StrName
    ''' "LblBr" with ResValue "Branch" sets that caption and returns "Branch".
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnFound As Boolean = False
            If ResValue <> Nothing Then
                Dim strXPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim objNode As XmlNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(objNode) Then
                    Dim objNodeList As XmlNodeList = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objNodeList.Count > 0 Then
                        objNodeList.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If blnFound Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the evOMSessionValue column as comma-separated "tag|data" pairs and writes each data
    ''' part into Session under its tag. For example, "BrID|001,CusID|C9" sets Session("BrID") to
    ''' "001" and Session("CusID") to "C9". Empty entries, such as one left by a trailing comma, are
    ''' skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() 'Tag_Element|Data_Element,Tag_Element|Data_Element
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim StrKeyFld() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim index As Integer
                Dim KeyLength As Integer = StrKeyFld.Length - 1
                For index = 0 To KeyLength
                    If StrKeyFld(index) <> "" Then
                        Dim StrSplit(2) As String
                        ' An entry without a "|" or with an empty tag is skipped. Text after a
                        ' second "|" is dropped.
                        StrSplit = FnSplit(StrKeyFld(index), "|")
                        If StrSplit(0) <> "" AndAlso StrSplit.Length > 1 Then Session(StrSplit(0)) = StrSplit(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A thin wrapper over VB Split. When the delimiter is absent, the whole value comes back as a
    ''' single element, which is what the Length &gt; 1 test in FnAssgnSessValFrmOM uses to spot
    ''' entries without "|".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim arryField() As String
            arryField = Split(Value, Splitter)
            Return arryField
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
    ''' <summary>
    ''' Parks or restores a pending dynamic-toolbar value of the form "action#...". In a normal
    ''' call, a value in HdnDynTlBrChange whose part before the first "#" differs from ToolTxt moves
    ''' into ViewState("DynTlBar"), and the hidden field is cleared. In a call with IsFrmErrMsg
    ''' True, the saved value goes back into the field only if its action part matches ToolTxt. For
    ''' example, "M#x" with ToolTxt "A" is parked, then restored later when ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim Str() As String = Split(HdnDynTlBrChange.Value, "#")
                    If Str(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrSplit() As String = Split(ViewState("DynTlBar"), "#")
                    If StrSplit(0) = ToolTxt.Value Then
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
    ''' Parses the XML with objTdll.FnXMLToDS and maps every column of the first table as an
    ''' element, so GetXml writes those values as child elements rather than attributes. The XML
    ''' returned is that of the whole dataset, so it includes every table. Blank or whitespace-only
    ''' input returns "".
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            Dim MyDataSet As DataSet
            If Trim(HdnCtlXml) <> "" Then
                MyDataSet = New DataSet
                MyDataSet = objTdll.FnXMLToDS(HdnCtlXml, "")
                Dim Col As DataColumn
                For Each Col In MyDataSet.Tables(0).Columns
                    Col.ColumnMapping = System.Data.MappingType.Element
                Next
                HdnCtlXml = MyDataSet.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits KeyWords on StrSeperator. Parts 3 and 4 go to TXTBrID and TXTCusID, and the loop only
    ''' reaches the parts that exist, so later parts are ignored. Part 2 is the action letter. For
    ''' example, "a,b,C,01,77" sets the branch to "01" and the customer to "77", sets ToolTxt to "C"
    ''' and runs FnToolbarActions("M", True). With fewer than three parts, ToolTxt becomes "Z" and
    ''' no toolbar action runs.
    ''' </summary>
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrSplit() As String = Split(KeyWords, StrSeperator)
            Dim intIterator As Integer
            Dim intStrCnt As Integer = StrSplit.Length - 1
            For intIterator = 3 To intStrCnt
                Select Case intIterator
                    Case 3
                        Me.TXTBrID.Text = StrSplit(3).ToString
                    Case 4
                        Me.TXTCusID.Text = StrSplit(4).ToString
                End Select
            Next
            If StrSplit.Length > 2 Then
                Select Case StrSplit(2)
                    Case "C"
                        ToolTxt.Value = StrSplit(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrSplit(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores the first letter of the operation tag in Session("ParentPgAction"). A non-empty
    ''' ViewState("OprtnTagTemp") takes precedence over the evOprtnTag column, and a leading "G" is
    ''' stored as "N". For example, "UPD" stores "U".
    ''' </summary>
    Function FnAsgnSessionVar()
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
    ''' Restores the key fields from Session("BrID") and Session("CusID") and the action letter from
    ''' Session("ParentPgAction"). It writes the letter into evOprtnTag and calls FnAssignToDataset
    ''' before dispatching, so the dataset already carries the action when the toolbar code runs.
    ''' </summary>
    Function FnRetSessionVar()
        Try
            Me.TXTBrID.Text = Session("BrID")
            Me.TXTCusID.Text = Session("CusID")

            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            ' "G" and "H" are handled here without FnToolbarActions. For "H", both clear flags are
            ' set False, the non-key fields are shown and the buttons are enabled.
            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)
                Case "H"
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    Dim StrAuthUnAuth(2) As String
                    Dim StrCompKeyAudit As String
                    Dim StrMenuId As String
                    ' Builds the audit key as "BrID|CusID" and the menu id from position 1 of
                    ' HdnPageQryStrVal, then asks FnGetUnAuthorizedId for a result pair. A first
                    ' element of "-1" puts the second element into HDN_HDU_PK_ID. Any other result
                    ' sets HDN_HDU_PK_ID to "-1" and ViewState("IsFromPostBack") to True.
                    StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    StrCompKeyAudit = Me.TXTBrID.Text & "|" & TXTCusID.Text

                    StrAuthUnAuth = FnGetUnAuthorizedId(StrMenuId, StrCompKeyAudit)
                    If StrAuthUnAuth(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrAuthUnAuth(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        ViewState("IsFromPostBack") = True
                    End If
                    FnToolbarActions(ToolTxt.Value, True)
                Case Else
                    FnToolbarActions(ToolTxt.Value, True)
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the sequence shared by the data methods below. It copies the page into the dataset,
    ''' stamps evDateTime, and serialises ColnEntVar and dsFlds into one XML request. It then parses
    ''' element 1 of objOMan's reply back into ColnEntVar and dsFlds and returns element 0. Saving
    ''' uses FnSetToDB and passes blnAllowOverride.
    ''' </summary>
    Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValue(1) As String
            ArrValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return ArrValue(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The request here is built only from ColnEntVar and dsFlds. This method, FnGetUnauthorised,
    ''' FnGetHistoryValues and FnGetDraftValues all send it through FnFetchFrmDB in the same way, so
    ''' which records come back depends on the values set in ColnEntVar and dsFlds before the call.
    ''' </summary>
    Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValue(1) As String
            ArrValue = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(ArrValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return ArrValue(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical to FnRetValues, and the values already in ColnEntVar and dsFlds decide what is
    ''' fetched.
    ''' </summary>
    Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValue(1) As String
            ArrValue = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(ArrValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return ArrValue(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch path as FnRetValues, and the result depends on the state of ColnEntVar and
    ''' dsFlds.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValue(1) As String
            ArrValue = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(ArrValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return ArrValue(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch path as FnRetValues, and the result depends on the state of ColnEntVar and
    ''' dsFlds.
    ''' </summary>
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValue(1) As String
            ArrValue = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(ArrValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return ArrValue(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as FnSaveValues but sends the request through FnDeleteFrmDB, and the
    ''' reply's element 0 is the return value.
    ''' </summary>
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ArrValue(1) As String
            ArrValue = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(ArrValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return ArrValue(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Replaces dsFlds with a new dataset named DETAIL holding six tables, each with exactly one
    ''' row. The dataset and table names become element names when the set is serialised. Each row
    ''' is added before its columns, and the columns added afterwards leave that row holding DBNull,
    ''' so a fresh TBLOMTASK row starts with a null CTLID.
    ''' </summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tCustDirectorAcctLink")
            Dim dr As DataRow
            dr = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow
            dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dr)
            With dsFlds.Tables("SAM_tCustDirectorAcctLink").Columns
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DCusID", System.Type.GetType("System.String"))
                .Add("CusID", System.Type.GetType("System.String"))
                .Add("DDirReln", System.Type.GetType("System.String"))
                .Add("DirReln", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("GrdDirDetl_GrdXml", System.Type.GetType("System.String"))
                .Add("GrdDirDetl_TotXml", System.Type.GetType("System.String"))
                .Add("GrdDirDetl_DelRows", System.Type.GetType("System.String"))
                ' GrdDirDetl_GridRecCnt is typed Int32 and CurrentWorth in SAM_tDirectorDetl is
                ' typed Double. Every other column holds a string.
                .Add("GrdDirDetl_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("Exist", System.Type.GetType("System.String"))
                .Add("HdnAddr", System.Type.GetType("System.String"))
                .Add("BusnsDt", System.Type.GetType("System.String"))
                .Add("HdnOprBrid", System.Type.GetType("System.String"))
                .Add("HdnAddrRd", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("SAM_tDirectorDetl")
            dr = dsFlds.Tables("SAM_tDirectorDetl").NewRow
            dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dr)
            With dsFlds.Tables("SAM_tDirectorDetl").Columns
                .Add("DDirectorID", System.Type.GetType("System.String"))
                .Add("DirectorID", System.Type.GetType("System.String"))
                .Add("DDirCustID", System.Type.GetType("System.String"))
                .Add("DirCustID", System.Type.GetType("System.String"))
                .Add("DirLName", System.Type.GetType("System.String"))
                .Add("CurrentWorth", System.Type.GetType("System.Double"))
                .Add("Dateofvalue", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("SAM_tAddDetl")
            dr = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            With dsFlds.Tables("SAM_tAddDetl").Columns
                .Add("ADDRESS", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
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
