' Helpers and server round trips for the claim-excess page, sharing page state such as ToolTxt,
' dsFlds, ColnEntVar, ViewState and Session. The save, fetch, draft, history, unauthorised and
' delete methods follow one order of calls. FnAssignToDataset runs first, evDateTime is stamped,
' and objXmlMsg.FuncSetXMLString serialises ColnEntVar and dsFlds for objOMan. Reply element 1 is
' parsed back into ColnEntVar and dsFlds, element 0 is returned, and FnExecuteTask(False) runs
' last. The other helpers normalise field values, copy query-string and session values into the
' form, and build client script for task-group properties.
Imports System.Xml
Imports WELNONOFRW.FRW.TTXMLMessage
Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page

#Region "Declarations"

    'LOV PROCESSING
    'End LOV PROCESSING
#End Region

#Region "Datasets"
#End Region

#Region "FnRtnBlnValue"
    ''' <summary>
    ''' Returns "Y" when the control's Checked property is True and "N" otherwise; Ctrl is late
    ''' bound, so any object exposing Checked works, and one lacking it throws at run time, which
    ''' the Catch rethrows unchanged.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Load"

#End Region

#Region "FnCheckDBNull"
    ''' <summary>
    ''' Normalises a field value: for type "String" DBNull becomes "", and for the listed numeric
    ''' types DBNull becomes 0, with the type name compared case-insensitively after trimming. Every
    ''' CR and LF is then stripped and the result trimmed, so a "String" value " ab" &amp; vbCrLf
    ''' &amp; "cd " comes back as "abcd".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Dim ts As String
            ts = UCase(Trim(StrType))
            Select Case ts
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            ' CRLF pairs are removed before lone CR and LF; because Replace works on strings, a
            ' numeric default comes back as the string "0".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Verify Child Page > Determine Child Page : IsChildPage"
    ''' <summary>
    ''' A missing CHILD flag or "NO" sets IsChildPage False, "YES" sets it True, and any other value
    ''' leaves IsChildPage as it was; the result is kept in ViewState("IsChildPage") so later
    ''' postbacks can read it.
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
#End Region

#Region "Get ItAction Value"
    Private Function FnGetItAction()
        Try
            ' Session keys are prefixed with this page key, so values stored for different page
            ' keys stay apart.
            Dim StrPageKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPageKey & "PrntTlBarAXN") IsNot Nothing Then
                ' Runs only when both the parent toolbar action and the CALLED key string exist;
                ' the action goes into evOprtnTag, then ProcRetKeyFldValFrmSes unpacks the key
                ' string into the form and toolbar.
                If Session(StrPageKey & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrPageKey & "PrntTlBarAXN"), False)

                    ProcRetKeyFldValFrmSes(Session(StrPageKey & "CALLED"))

                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "OM Task Groups Property"
    ''' <summary>
    ''' Builds one client call
    ''' FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clear') per TBLOMTASK row
    ''' whose CTLID is not empty, each ending with CRLF, with the flag columns lower-cased. Rows
    ''' with an empty CTLID are skipped entirely, including their FOCUSTOCTRL. If no row qualifies
    ''' the result is Nothing, which compares equal to "" in the caller.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrPrprtResult, StrFocusToCtrl As String
            Dim CtlId, Enable, Visible, ReadOnly1, RowHide, ClearCtl As String
            Dim i As Integer
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                StrFocusToCtrl = ""
                CtlId = Trim(FnChkDBNull(dr.Item("CTLID"), "String"))
                Enable = LCase(Trim(FnChkDBNull(dr.Item("ENABLE"), "String")))
                Visible = LCase(Trim(FnChkDBNull(dr.Item("VISIBLE"), "String")))
                ReadOnly1 = LCase(Trim(FnChkDBNull(dr.Item("READONLY"), "String")))
                RowHide = LCase(Trim(FnChkDBNull(dr.Item("ROWHIDE"), "String")))
                ClearCtl = LCase(Trim(FnChkDBNull(dr.Item("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(dr.Item("FOCUSTOCTRL"), "String"))
                If CtlId <> "" Then
                    StrPrprtResult = StrPrprtResult & "FnTaskGroupsProp('" & CtlId & "','" & Enable & "','" & Visible & "','" & ReadOnly1 & "','" & RowHide & "','" & ClearCtl & "')" & vbCrLf
                    ' Each qualifying row that names a focus control overwrites
                    ' ViewState("FocusToCtrl") and calls SetFocus again, so the last such row
                    ' decides the focus.
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)
                    End If
                End If
            Next
            FnOMTaskGroupsProp = StrPrprtResult
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Get OMTaskGroup"
    ''' <summary>
    ''' Keeps the generated script in ViewState("OMTaskGroup") and passes it to ProcRegStartOMTask,
    ''' with True when a startup script under the key "OMTask" is already registered and False
    ''' otherwise; nothing is stored when no row produced a call.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTskRes As String
            StrOMTskRes = FnOMTaskGroupsProp(dsFlds)
            If StrOMTskRes <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTskRes
                    ProcRegStartOMTask(StrOMTskRes, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTskRes
                    ProcRegStartOMTask(StrOMTskRes, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Assign Caption"
    ''' <summary>
    ''' Finds the DETAIL/Table row whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in the passed document with ResValue. It returns ResValue when that write
    ''' happened and strCaptn otherwise, leaving xmlDoc untouched. An empty ResValue compares equal
    ''' to Nothing, so an empty resource never replaces a caption.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnFound As Boolean = False
            If ResValue <> Nothing Then
                Dim xmlNode As XmlNode
                Dim xmlCaptnNodeColl As XmlNodeList
                Dim strLngsNodeColl As XmlNodeList
                Dim StrXpath As String
                StrXpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(StrXpath)

                If Not IsNothing(xmlNode) Then
                    xmlCaptnNodeColl = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodeColl.Count > 0 Then
                        xmlCaptnNodeColl.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If (blnFound = True) Then
                FnAsgnCaptn = ResValue
            Else
                FnAsgnCaptn = strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Assg Sess val to OM"
    ''' <summary>
    ''' Reads evOMSessionValue as comma-separated name|value pairs and stores each value in Session
    ''' under its name. Example: "A|1,,B|2,C" sets Session("A")="1" and Session("B")="2"; the empty
    ''' entry and "C", which has no value part, are skipped. Text after a second "|" in a pair is
    ''' ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim StrSessionPair() As String
                Dim i, cnt As Integer
                StrSessionPair = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                cnt = StrSessionPair.Length - 1
                For i = 0 To cnt
                    If StrSessionPair(i) <> "" Then
                        Dim StrSessionPairTmp(2) As String
                        StrSessionPairTmp = FnSplit(StrSessionPair(i), "|")
                        If StrSessionPairTmp(0) <> "" AndAlso StrSessionPairTmp.Length > 1 Then
                            Session(StrSessionPairTmp(0)) = StrSessionPairTmp(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Split"
    ''' <summary>
    ''' Wraps the Visual Basic Split function; an empty Value yields a single empty element rather
    ''' than an empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            FnSplit = Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Control Specific Tasks Return Kywrd"
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case Else

            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Record Modification Status"
    ''' <summary>
    ''' Carries a pending dynamic toolbar change across an error round trip. On a normal call, a
    ''' HdnDynTlBrChange value whose first "#" field differs from ToolTxt is moved into
    ''' ViewState("DynTlBar") and the hidden field cleared. With IsFrmErrMsg True, a stored value
    ''' goes back to the hidden field only when its first field equals ToolTxt, and is then removed
    ''' from ViewState. Example: "M#..." with ToolTxt "A" is stored, then restored later once
    ''' ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then

                    Dim StrTemp() As String
                    StrTemp = Split(HdnDynTlBrChange.Value, "#")
                    If StrTemp(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim DynTlBar() As String
                    DynTlBar = Split(ViewState("DynTlBar"), "#")
                    If DynTlBar(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fill combo"
    ''' <summary>
    ''' Rebuilds a dropdown: evDateTime is stamped, the serialised form state goes with strPurpose
    ''' to objOMan.FnRtnListItem, and the XML reply is parsed into a DataSet. The list always starts
    ''' with a "&lt;Select&gt;" item of value "". Each row of the first table adds an item with
    ''' column 0 as text and column 1 as value, or column 0 for both when the table has one column.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)

        Try

            Dim dsList As DataSet
            Dim Result As String
            Dim i As Integer
            Dim Select1 As String = "<Select>"
            Dim strSelVal As String = ""
            Dim j As Integer

            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Result = objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            dsList = objTdll.FnXMLToDS(Result, "")

            ' The selection is captured before Items.Clear, because clearing the list discards it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                Select1 = ctrlName.SelectedItem.Text
                strSelVal = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                With dsList.Tables(0)
                    If .Rows.Count > 0 Then
                        For j = 0 To .Rows.Count - 1
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(j).Item(0), .Rows(j).Item(1)))
                            Else
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(j).Item(0), .Rows(j).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' Reselects the value chosen before the rebuild. With no earlier selection strSelVal is ""
            ' and the "<Select>" placeholder is chosen.
            If ctrlName.Items.FindByValue(FnChkDBNull(strSelVal, "String")) IsNot Nothing Then ctrlName.Items.FindByValue(FnChkDBNull(strSelVal, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Procedure to assign foreign key values from session"
    ''' <summary>
    ''' Splits the key string on StrSeperator: fields 4 and 5 fill TXTRefiId and TXTRefiAc, field 3
    ''' and fields past 5 are not used, and field 2 chooses the toolbar mode. Example with "|" as
    ''' separator: "a|b|E|x|101|202" fills 101 and 202 and runs mode "E".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrFields() As String
            Dim i, cnt As Integer
            StrFields = Split(KeyWords, StrSeperator)
            cnt = StrFields.Length - 1
            For i = 3 To cnt
                Select Case i
                    Case 3

                    Case 4
                        CType(TXTRefiId, System.Web.UI.WebControls.TextBox).Text = StrFields(4).ToString()
                    Case 5
                        CType(TXTRefiAc, System.Web.UI.WebControls.TextBox).Text = StrFields(5).ToString()
                End Select
            Next
            If StrFields.Length > 2 Then
                ' Mode "C" leaves ToolTxt as "C" but runs FnToolbarActions with "M", and an empty
                ' mode becomes "Z". With two or fewer fields ToolTxt becomes "Z" and no toolbar
                ' action runs.
                Select Case StrFields(2)
                    Case "C"
                        ToolTxt.Value = StrFields(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrFields(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Session Var Assignments"
    'ParentPgAction : Tool bar action assignment for Parent Page
    Public Function FnAsgnSessionVar()
        ' Stores the first character of ViewState("OprtnTagTemp") when set, otherwise of
        ' evOprtnTag, with "G" mapped to "N"; for example "GX" stores "N" and "M1" stores "M".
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
    ''' Reverse of FnAsgnSessionVar: ToolTxt and evOprtnTag are restored from
    ''' Session("ParentPgAction") before FnAssignToDataset runs.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            Dim dsDataset As DataSet
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Save"
    ''' <summary>
    ''' FnGridUpdate and FnAssignToDataset run before serialisation, then objOMan.FnSetToDB receives
    ''' the request with blnAllowOverride. Element 0 of the reply is returned, and afterwards the
    ''' detail grid is unbound and its columns cleared.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            Dim SavResArr() As String
            FnGridUpdate()
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            SavResArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SavResArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = SavResArr(0)
            FnExecuteTask(False)
            gridclaimDet.DataSource = Nothing
            gridclaimDet.Columns.Clear()

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Return Values"
    ''' <summary>
    ''' Makes two round trips. The first sends the form state as the ServerClick event of
    ''' BTNClaimProcess_new. The second is a normal fetch, whose element 0 is returned.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim StrExeBlk(), StrExeBlk1() As String

            gridclaim.Visible = True
            gridclaimDet.Visible = True


            FnAssignToDataset()
            FnRetriveFromDs()
            StrExeBlk1 = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)

            ' Only a "-1" status binds the grids: GRID_DETAIL goes to gridclaim, a copy's Table1
            ' goes to gridclaimDet, and the copy's XML is kept in btnHidden.
            If StrExeBlk1(0) = "-1" Then

                dsclaim = objTdll.FnXMLToDS(StrExeBlk1(1), "")
                gridclaim.DataSource = dsclaim.Tables("GRID_DETAIL")
                gridclaim.DataBind()

                Dim dsTaskGpClear As DataSet
                dsTaskGpClear = dsclaim.Copy()
                btnHidden.Value = dsTaskGpClear.GetXml()

                gridclaimDet.DataSource = dsTaskGpClear.Tables("Table1")
                gridclaimDet.DataBind()
                Dim objStrManip As New WELNONOFRW.FRW.TTDeveloper.StrManip
                Dim dsTran As New DataSet
                Dim dtblTran As New DataTable
                Dim dtTran As New DataTable
                Dim j As Integer
                Dim totaloutstanding As Double = 0

                dsTran = objStrManip.FnXMLToDS(btnHidden.Value, "")

                dsTran = dsTaskGpClear
                dtTran = dsTaskGpClear.Tables(0)

                ' Sums Totos for as many rows as gridclaimDet holds and writes the same total to
                ' both amount fields; for example, 100.5 and 49.5 give 150.
                For j = 0 To gridclaimDet.Items.Count - 1
                    totaloutstanding += Convert.ToDouble(dsTaskGpClear.Tables("Table1").Rows(j).Item("Totos"))
                Next
                TXTClaimAmt.Text = totaloutstanding
                TTNTotAmt.Text = totaloutstanding



            End If

            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrExeBlk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(StrExeBlk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrExeBlk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Cuts the first &lt;SAM_tClaim&gt; element, both tags included, out of the reply text by
    ''' position and keeps it in strXMLHeader1.
    ''' </summary>
    Public Function FuncGetXMLStringnew(ByVal strXMLString As String)

        Try

            Dim xmlHeader As String
            Dim strDynmString As String
            Dim xmlDet As String
            strDynmString = Mid(strXMLString, 1, InStr(strXMLString, "<TBLCONTROL>") + 15)
            xmlDet = Mid(strXMLString, InStr(strXMLString, "<SAM_tClaim>"), InStr(strXMLString, "</SAM_tClaim>") - InStr(strXMLString, "<SAM_tClaim>") + Len("</SAM_tClaim>"))
            strXMLHeader1 = xmlDet
        Catch Ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Keeps in strXMLHeader1 a substring that starts at the first &lt;GRID&gt;. Its length is the
    ''' position of &lt;/GRID&gt;, minus the length of the text through the end of the
    ''' &lt;datagrid_claim&gt; tag, minus 2.
    ''' </summary>
    Public Function FuncGetXMLString(ByVal strXMLString As String)

        Try

            Dim xmlHeader As String
            Dim strDynmString As String
            Dim xmlDet As String
            strDynmString = Mid(strXMLString, 1, InStr(strXMLString, "<datagrid_claim>") + 15)
            xmlDet = Mid(strXMLString, InStr(strXMLString, "<GRID>"), InStr(strXMLString, "</GRID>") - Len(strDynmString) - 2)
            strXMLHeader1 = xmlDet
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Get Unauthorised"
    ''' <summary>
    ''' Runs the usual fetch, then cuts the grid section from the raw reply with FuncGetXMLString
    ''' and parses it. A copy feeds GRID_DETAIL to gridclaim and Table1 to gridclaimDet. The local
    ''' dsclaim hides the page-level one, which is left unchanged.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim StrExeBlk() As String
            Dim dsclaim As DataSet
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrExeBlk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrExeBlk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FuncGetXMLString(StrExeBlk(1))
            dsclaim = objTdll.FnXMLToDS(strXMLHeader1, "")
            Dim dsTaskGpClear As DataSet
            dsTaskGpClear = dsclaim.Copy()
            gridclaim.DataSource = dsTaskGpClear.Tables("GRID_DETAIL")
            gridclaim.DataBind()
            gridclaimDet.DataSource = dsTaskGpClear.Tables("Table1")
            gridclaimDet.DataBind()
            gridclaim.Visible = True
            FnGetUnauthorised = StrExeBlk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Get History Values"
    ''' <summary>
    ''' Follows the shared fetch order: stamp evDateTime, call FnFetchFrmDB, parse element 1 back,
    ''' return element 0, then run FnExecuteTask(False).
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim StrExeBlk() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrExeBlk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrExeBlk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrExeBlk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Get Draft Values"
    ''' <summary>
    ''' Its code matches FnGetHistoryValues line for line.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim StrExeBlk() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrExeBlk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrExeBlk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrExeBlk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Delete"
    ''' <summary>
    ''' Calls FnDeleteFrmDB in the shared order; the reply is parsed back into ColnEntVar and dsFlds
    ''' before FnExecuteTask(False) runs.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim StrExeBlk() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrExeBlk = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrExeBlk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrExeBlk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
