' Supports a customer asset and liability detail page. It moves data between form controls,
' Session, ViewState and the DataSet dsFlds, and turns task-group rows into client script. Key
' fields and the toolbar action come back to this page from Session or from a separator-joined key
' string, and are handed on through Session by FnAsgnSessionVar. FnInitDataset builds dsFlds. Each
' data call (save, fetch, delete) follows the same order: FnAssignToDataset, stamp evDateTime,
' send the XML to objOMan, then parse the reply back into ColnEntVar and dsFlds.
Imports System.Web
Imports System.Web.UI.WebControls
Imports TTText.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_CustInfo


Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Ctrl is typed Object, so Checked is resolved at run time. Any control with a Checked
    ''' property works, and a control without one raises an error, which is rethrown.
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
    ''' Only an exact "Y" checks the control. Any other value, including "y" or an empty string,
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

    ''' <summary>
    ''' The type name is trimmed and compared without regard to case. DBNull becomes "" for String
    ''' and 0 for Int16, Int32, Int64 and Double. For example, DBNull with " int32 " gives 0, and
    ''' Replace turns that into "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try

            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64")
                    If IsDBNull(strValue) Then strValue = 0
                Case UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' vbCrLf is removed first, then lone vbCr and vbLf, so every line break is stripped.
            ' For example, " a" & vbCrLf & "b " becomes "ab" after the Trim.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")

            Return Trim(strValue)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The CHILD value must match "YES" or "NO" exactly. Any other value, such as "yes", leaves
    ''' IsChildPage as it was, but that value is still copied into ViewState.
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
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The screen id is the second part of the hidden query value. Both Session entries under that
    ''' prefix must exist before evOprtnTag is set from the saved parent action and the key fields
    ''' are restored from the CALLED string.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(ScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(ScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one client call per TBLOMTASK row. Rows with an empty CTLID add no script.
    ''' ScriptString starts as Nothing, so if every row is skipped the result is Nothing, which
    ''' callers see as equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim dr As DataRow
            Dim ScriptString As String
            Dim CtlID As String
            Dim vEnable As String
            Dim VFocus As String
            Dim vVisible As String
            Dim vReadOnly As String
            Dim vRowHide As String
            Dim VClearCtl As String
            Dim i As Integer
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                VFocus = ""
                CtlID = Trim(FnChkDBNull(dr("CTLID"), "String"))
                ' The flag values are lowercased, but CTLID and the focus target keep their case
                ' because they name controls. For example, a row with CTLID "TXTBrID" and ENABLE
                ' "N" yields FnTaskGroupsProp('TXTBrID','n','','','','').
                vEnable = LCase(Trim(FnChkDBNull(dr("ENABLE"), "String")))
                vVisible = LCase(Trim(FnChkDBNull(dr("VISIBLE"), "String")))
                vReadOnly = LCase(Trim(FnChkDBNull(dr("READONLY"), "String")))
                vRowHide = LCase(Trim(FnChkDBNull(dr("ROWHIDE"), "String")))
                VClearCtl = LCase(Trim(FnChkDBNull(dr("CLEARCTL"), "String")))
                VFocus = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                If Not CtlID = "" Then
                    ScriptString = ScriptString & "FnTaskGroupsProp('" & CtlID & "','" & vEnable & "','" & vVisible & "','" & vReadOnly & "','" & vRowHide & "','" & VClearCtl & "')" & vbCrLf
                    ' Each row that names a focus target overwrites the stored value, so after the
                    ' loop ViewState holds the last such target.
                    If Not VFocus = "" Then
                        MyBase.Viewstate("FocusToCtrl") = VFocus
                        SetFocus(VFocus)
                    End If
                End If
            Next
            Return ScriptString
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is stored in ViewState either way. The second argument to ProcRegStartOMTask is
    ''' True only when a startup script under the "OMTask" key is already registered on the page.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)

        Try
            Dim StrTaskGroups As String = FnOMTaskGroupsProp(dsFlds)
            ' A Nothing result counts as "" here, so no script is registered when no row has a
            ' CTLID.
            If StrTaskGroups <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    MyBase.Viewstate("OMTaskGroup") = StrTaskGroups
                    ProcRegStartOMTask(StrTaskGroups, False)
                Else
                    MyBase.Viewstate("OMTaskGroup") = StrTaskGroups
                    ProcRegStartOMTask(StrTaskGroups, True)
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Changes xmlDoc in place. It writes ResValue into the first PageCtlCaption of the
    ''' DETAIL/Table entry whose PageCtlName equals StrName, and returns ResValue. If there is no
    ''' match it returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String

        Dim BlnCptn As Boolean
        Dim nodeList As System.Xml.XmlNodeList
        Dim nodName As System.Xml.XmlNode

        Try
            BlnCptn = False
            ' A string compared with Nothing is treated as "", so an empty ResValue also skips the
            ' lookup.
            If ResValue <> Nothing Then
                nodName = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(nodName) Then
                    nodeList = nodName.ParentNode.SelectNodes("PageCtlCaption")
                    If nodeList.Count > 0 Then
                        nodeList.Item(0).InnerText = ResValue
                        BlnCptn = True
                    End If
                End If
            End If
            If BlnCptn Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()
        Try

            ' The value has the form "key|value,key|value". For example, "A|1,B|2" sets
            ' Session("A") = "1" and Session("B") = "2". Empty entries and entries with an empty
            ' key are skipped, and so are entries without a "|".
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim Arr1() As String
                Dim Arr2(2) As String
                Dim i, Length As Integer
                ' Splitting an empty string yields one empty entry, and the check on the next
                ' lines skips it.
                Arr1 = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Length = Arr1.Length - 1
                For i = 0 To Length
                    If Not Arr1(i) = "" Then
                        Arr2 = FnSplit(Arr1(i), "|")
                        ' Arr2(0) always exists because Split returns at least one element. Parts
                        ' after the second are ignored, so "A|1|2" sets Session("A") to "1".
                        If Not Arr2(0) = "" AndAlso Arr2.Length > 1 Then Session(Arr2(0)) = Arr2(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' A thin wrapper over the Visual Basic Split function. The separator is matched as a literal
    ''' string.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Dim Arr() As String
        Try
            Arr = Split(Value, Splitter)
            Return Arr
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
    ''' HdnDynTlBrChange holds "#"-separated parts, and its first part is compared with
    ''' ToolTxt.Value. On a normal pass, a value whose first part differs is parked in
    ''' ViewState("DynTlBar") and the field is cleared. When called from an error message, the
    ''' parked value is restored once ToolTxt.Value matches again. For example, "A#x" is parked
    ''' while ToolTxt is "M", then restored when ToolTxt is "A".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If Not HdnDynTlBrChange.Value = "" Then

                    Dim DynTlBarIDBrID() As String
                    DynTlBarIDBrID = Split(HdnDynTlBrChange.Value, "#")

                    If Not DynTlBarIDBrID(0) = ToolTxt.Value Then
                        MyBase.Viewstate("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If

                End If
            Else
                ' A missing ViewState entry compares equal to "", so nothing is restored.
                If MyBase.Viewstate("DynTlBar") <> "" Then
                    Dim DynTlBarIDBrID() As String
                    DynTlBarIDBrID = Split(MyBase.Viewstate("DynTlBar"), "#")
                    If DynTlBarIDBrID(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = MyBase.Viewstate("DynTlBar")
                        MyBase.Viewstate("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' KeyWords is split on StrSeperator. Part 3 goes to TXTBrID, part 4 to TXTCusID, and part 2
    ''' chooses the toolbar action. For example, "p|q|C|001|C9" with "|" as the separator sets the
    ''' branch to "001" and the customer to "C9", stores "C" and runs FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim arr() As String
            Dim i, Length As Integer
            arr = Split(KeyWords, StrSeperator)
            Length = arr.Length - 1
            ' Only indexes 3 and 4 match a case, so the loop body does nothing for extra parts.
            ' Arrays with fewer than four parts skip the loop.
            For i = 3 To Length
                Select Case i
                    Case 3
                        CType(TXTBrID, TextBox).Text = arr(3).ToString
                    Case 3 + 1
                        CType(TXTCusID, TextBox).Text = arr(3 + 1).ToString
                End Select
            Next

            If arr.Length > 2 Then
                Select Case arr(2)
                    Case "C"
                        ToolTxt.Value = arr(2)
                        FnToolbarActions("M", True)
                    ' An empty action part is stored as "Z" and runs the "Z" action.
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts there is no action, so "Z" is stored without calling
                ' FnToolbarActions.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the first character of the pending operation tag in Session("ParentPgAction"), with
    ''' "G" mapped to "N". The tag is taken from ViewState("OprtnTagTemp") when set, otherwise from
    ''' evOprtnTag. For example, "GX" gives "N" and "U1" gives "U". An empty ViewState string counts
    ''' as Nothing.
    ''' </summary>
    Public Function FnAsgnSessionVar()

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

    ''' <summary>
    ''' Reads back the Session keys set for this page. The action is written to evOprtnTag and
    ''' copied into the dataset before it is dispatched, so the toolbar handlers see the restored
    ''' values.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            Dim UnAutorizeID() As String
            Dim DraftKey, MenuId As String

            CType(TXTBrID, TextBox).Text = Session("BrID")
            CType(TXTCusID, TextBox).Text = Session("CusID")
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()

            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)
                ' The "H" branch keeps both key and non-key fields, shows the non-key fields and
                ' enables buttons, without calling FnToolbarActions.
                Case "H"
                    MyBase.Viewstate("ClrKeyFlds") = False
                    MyBase.Viewstate("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    ReDim UnAutorizeID(2)
                    ' The menu id is the first part of the hidden query value, and the draft key
                    ' is "branch|customer". When the first returned element is "-1", the second
                    ' element is kept in HDN_HDU_PK_ID. Otherwise the field is set to "-1" and the
                    ' postback flag is raised.
                    MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    DraftKey = CType(TXTBrID, TextBox).Text & "|" & CType(TXTCusID, TextBox).Text
                    UnAutorizeID = FnGetUnAuthorizedId(MenuId, DraftKey)
                    If UnAutorizeID(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = UnAutorizeID(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        MyBase.ViewState("IsFromPostBack") = True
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
    ''' Only this method sends through FnSetToDB. The reply must have at least two elements: element
    ''' 1 is parsed back into ColnEntVar and dsFlds, and element 0 is returned.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            ' The stamp is set after the form values are copied and before serialization, so it
            ' travels with the request.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim FnValue() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return FnValue(0)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This method, FnGetUnauthorised, FnGetHistoryValues and FnGetDraftValues have identical
    ''' bodies. Whatever tells the requests apart must already be in ColnEntVar or dsFlds before the
    ''' call.
    ''' </summary>
    Public Function FnRetValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim FnValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return FnValue(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch round trip as FnRetValues.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim FnValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return FnValue(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch round trip as FnRetValues.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim FnValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return FnValue(0)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same fetch round trip as FnRetValues.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim FnValue() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return FnValue(0)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same round trip as FnSaveValues, but sent through FnDeleteFrmDB.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim FnValue() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return FnValue(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new "DETAIL" DataSet of four tables, each holding exactly one row.
    ''' The row is added before the columns, so every column on it starts as DBNull until a value is
    ''' assigned.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dr As DataRow
            Dim ColnCollection As DataColumnCollection
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("CUS_tAssetLiableDetl")
            dr = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
            dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(dr)
            ColnCollection = dsFlds.Tables("CUS_tAssetLiableDetl").Columns
            With ColnCollection
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DCusID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("AssetType", Type.GetType("System.String"))
                .Add("AssetSubType", Type.GetType("System.String"))
                .Add("AssetID", Type.GetType("System.String"))
                .Add("AssetManfact", Type.GetType("System.String"))
                .Add("AssetModel", Type.GetType("System.String"))
                .Add("PresentVal", Type.GetType("System.String"))
                .Add("AssetVal", Type.GetType("System.String"))
                .Add("valuedDt", Type.GetType("System.String"))
                .Add("NoofItems", Type.GetType("System.String"))
                .Add("AcquiredOn", Type.GetType("System.String"))
                .Add("ValidFrom", Type.GetType("System.String"))
                .Add("ValidTo", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
            End With
            ' AsstLiab_GridRecCnt is the only non-string column in dsFlds.
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            ColnCollection = dsFlds.Tables("TBLCONTROL").Columns
            With ColnCollection
                .Add("AsstLiab_GrdXml", Type.GetType("System.String"))
                .Add("AsstLiab_TotXml", Type.GetType("System.String"))
                .Add("AsstLiab_DelRows", Type.GetType("System.String"))
                .Add("AsstLiab_GridRecCnt", Type.GetType("System.Int32"))
                .Add("Types", Type.GetType("System.String"))
                .Add("TypeHdn", Type.GetType("System.String"))
                .Add("BusnsDt", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            ColnCollection = dsFlds.Tables("TBLCONTROLDEF").Columns
            With ColnCollection
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With

            ' These columns are the ones FnOMTaskGroupsProp reads. The starting row has a DBNull
            ' CTLID, which becomes "", so it adds no script until a reply fills it.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            ColnCollection = dsFlds.Tables("TBLOMTASK").Columns
            With ColnCollection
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
