' Handles this bill-update page's screen state and its round trips through the page's manager
' object. A pipe-separated hidden field keeps the menu, screen and tag parts of the query string,
' and other methods read its parts back by position. Session and ViewState carry the parent page's
' action and key fields into a child page. Each data method follows one sequence: copy the screen
' into the dataset, stamp evDateTime, serialize the collection and dataset to XML for objOMan,
' parse reply part 1 back into them, return part 0, then run FnExecuteTask(False).
Imports System.Web.Security
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.IO
Imports System.IO.StringReader
Imports System.data
Imports System.data.SqlClient
Imports System.Math
Imports System.xml.xpath
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports Global_asax
Imports System.Web.UI.UserControl

Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
#End Region

    Private Function FnInitScrSessions()
        'This function will off during revamp after check Menu Qrystr variable Used in Current Page Scripts
        Dim PreviousVal As String
        Try
            PreviousVal = HdnPageQryStrVal.Value
            ' A query string value wins, and otherwise the part at the same position in the
            ' earlier hidden value is kept, so later postbacks without a query string keep their
            ' values. An absent key returns Nothing, which VB string comparison treats as "", so
            ' it falls back too. Example: MID=7 on the first request gives "7|" as the first part.
            If Request.QueryString.Get("MID") <> "" Then HdnPageQryStrVal.Value = Request.QueryString.Get("MID") + "|" Else HdnPageQryStrVal.Value = FnRetPageHdnVal(PreviousVal, 1) + "|"
            If Request.QueryString.Get("SCR") <> "" Then HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString.Get("SCR") + "|" Else HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(PreviousVal, 2) + "|"
            If Request.QueryString.Get("MPT") <> "" Then HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString.Get("MPT") + "|" Else HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(PreviousVal, 3) + "|"
            If Request.QueryString.Get("ACR") <> "" Then HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString.Get("ACR") Else HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(PreviousVal, 4)
            ' HdnStrTag is only overwritten when the fourth (ACR) part is non-empty, so an empty
            ' part leaves the earlier tag in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
        Catch
            Throw
        End Try
    End Function
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Ctrl is late-bound, so any control exposing a Checked property works. Checked maps
            ' to "Y" and anything else to "N".
            If Ctrl.Checked = True Then Return "Y" Else Return "N"
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only the exact text "Y" checks the control. "N", "" or any other value clears it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnChkDBNull(ByVal strValue, ByVal StrType) As Object
        Try
            ' Both sides are upper-cased, so "string" and "String" match. A type name not listed
            ' leaves a DBNull unchanged.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' CRLF pairs go first, then any lone CR or LF. The result always passes through
            ' Replace and Trim, so it comes back as text. Example: "  ab" & vbCrLf & "cd " gives
            ' "abcd", and a DBNull Int32 gives "0".
            strValue = Replace(strValue, vbNewLine, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        'This function verify Query Strings for child & if so retrieve child var for further operation.
        Try
            ' A missing CHILD key means not a child page. A value other than YES or NO leaves
            ' IsChildPage as it was, and the result is saved in ViewState for later postbacks.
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
    Private Function FnGetItAction()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Session keys are prefixed with the screen id from the second hidden part. The action
            ' is applied only when both the toolbar action and the CALLED key string are present.
            If Not (Session(strScrId + "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(strScrId + "CALLED") Is Nothing) Then
                    ' The operation tag is set before the key fields are restored, because
                    ' ProcRetKeyFldValFrmSes may run a toolbar action that reads it.
                    FnChangeColValues("evOprtnTag", CStr(Session(strScrId + "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(strScrId + "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrClearCtl As String, StrCCtlID As String, StrVisibleProp As String, StrEnableProp As String, StrReadOnlyProp As String, StrRowHide As String
            Dim StrTaskGroupCode As String
            'Common: CtlID-Control ID, Enable,Visible,Editable,RowHide
            Dim IntCtlCount As Integer, intFoucsCount As Integer
            Dim StrFocusToCtlID As String
            ' Each TBLOMTASK row with a non-empty CTLID adds one client script call, with its
            ' flags lower-cased. Example: CTLID "TXTYear" and ENABLE "N", with the rest empty,
            ' gives FnTaskGroupsProp('TXTYear','n','','','','').
            For IntCtlCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(IntCtlCount)
                    StrCCtlID = ""
                    StrCCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    'Common: CtlID-Control ID, Enable,Visible,Editable,RowHide
                    StrEnableProp = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisibleProp = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrReadOnlyProp = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFocusToCtlID = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCCtlID <> "" Then
                        FnOMTaskGroupsProp = FnOMTaskGroupsProp + "FnTaskGroupsProp('" + StrCCtlID + "','" + StrEnableProp + "','" + StrVisibleProp + "','" + StrReadOnlyProp + "','" + StrRowHide + "','" + StrClearCtl + "')" + vbNewLine
                        ' Among rows with a control id, the last non-empty FOCUSTOCTRL overwrites
                        ' earlier ones.
                        If StrFocusToCtlID <> "" Then ViewState("FocusToCtrl") = StrFocusToCtlID
                    End If
                End With
            Next
            ' With no qualifying rows the result is Nothing, which the caller's test against ""
            ' treats as empty.
            Return FnOMTaskGroupsProp
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTaskGroup As String
            StrOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If StrOMTaskGroup <> "" Then
                ' The script is kept in ViewState either way. The second argument tells
                ' ProcRegStartOMTask whether the "OMTask" key is already registered.
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If
                ' ViewState survives postbacks, so a focus target kept from an earlier request is
                ' also used here.
                If ViewState("FocusToCtrl") <> Nothing Then SetFocus(CStr(ViewState("FocusToCtrl")))
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        'This subroutine will replace the dafault captions wiith resource file values
        Dim Objnode As XmlNode, StrPath As String
        Dim PgeCtrlCapNd As XmlNodeList, blnNodefound As Boolean
        Try
            blnNodefound = False
            ' An empty resource value leaves the document alone and returns the default caption.
            If ResValue <> vbNullString Then
                StrPath = "DETAIL/Table[PageCtlName='" + StrName + "']/PageCtlName"
                Objnode = xmlDoc.SelectSingleNode(StrPath)
                If Not IsNothing(Objnode) Then
                    ' Only the first PageCtlCaption under the matching DETAIL/Table is replaced.
                    ' The resource text is returned only when that node was actually found.
                    PgeCtrlCapNd = Objnode.ParentNode.SelectNodes("PageCtlCaption")
                    If PgeCtrlCapNd.Count > 0 Then
                        PgeCtrlCapNd.Item(0).InnerText = ResValue
                        blnNodefound = True
                    End If
                End If
            End If
            If blnNodefound Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()
        'If previous Action done in Child then Session key is available in OM Coln which Should be assigned to Session variable
        Dim arrSessionVal() As String, i As Integer, j As Integer
        Dim arrSessionKeyValue() As String
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' evOMSessionValue holds comma-separated "key|value" entries. Example:
                ' "EmpNo|123,,Dept|A" sets Session("EmpNo")="123" and Session("Dept")="A", and the
                ' empty entry is skipped.
                arrSessionVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To arrSessionVal.Length - 1
                    If Not arrSessionVal(i) = "" Then
                        ReDim arrSessionKeyValue(2)
                        arrSessionKeyValue = FnSplit(arrSessionVal(i), "|")
                        ' Entries with no "|" or an empty key are ignored. Any parts after the
                        ' value are dropped.
                        If arrSessionKeyValue(0) <> "" AndAlso arrSessionKeyValue.Length > 1 Then Session(CStr(arrSessionKeyValue(0))) = arrSessionKeyValue(1)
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
        'This function will execute Control Spcific add,script calls
        Try
            ' Only CBOMonth has a task here. Other control ids do nothing.
            Select Case CtlID
                Case "CBOMonth"
                    FnFillcombo(CBOMonth, "Month")
            End Select
        Catch
            Throw
        End Try
    End Function
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        'To Detect Value Change in Toolbar from Parent Page
        Try
            Dim DynTlBrVals() As String, DynTlBrValsNew() As String
            ' The normal path moves a toolbar change whose first '#' part differs from the current
            ' tag into ViewState and clears the hidden field. The error-message path puts it back
            ' when the tags match again.
            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then
                    DynTlBrVals = Split(HdnDynTlBrChange.Value, "#")
                    If Not DynTlBrVals(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    DynTlBrVals = Split(ViewState("DynTlBar"), "#")
                    If DynTlBrVals(0) = ToolTxt.Value Then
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
        Dim dsLstItem As DataSet
        Dim lCount As Integer, lRow As Integer
        Dim DDOrdValue As String, DDCode As String
        Try
            DDOrdValue = "<Select>"
            DDCode = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ' The list is fetched by purpose using the current collection and dataset, so the
            ' timestamp is stamped first.
            dsLstItem = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The previous selected value is kept so it can be reselected after the items are
            ' rebuilt.
            If Not IsNothing(ctrlName.SelectedItem) Then
                DDOrdValue = ctrlName.SelectedItem.Text
                DDCode = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' An empty-value "<Select>" entry always comes first. If the old value is missing from
            ' the new list, no item is selected and the list shows this placeholder.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsLstItem.Tables.Count > 0 Then
                Dim dtTab As DataTable, introw As Integer
                dtTab = dsLstItem.Tables(0)
                If dtTab.Rows.Count > 0 Then
                    For lRow = 0 To dtTab.Rows.Count - 1
                        ' With two or more columns, column 0 is the text and column 1 the value. A
                        ' single column serves as both.
                        If dtTab.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CStr(dtTab.Rows(lRow)(0)), CStr(dtTab.Rows(lRow)(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(dtTab.Rows(lRow)(0)), CStr(dtTab.Rows(lRow)(0))))
                        End If
                    Next
                End If
                dtTab = Nothing
            End If
            If Not IsNothing(ctrlName.Items.FindByValue(CStr(FnChkDBNull(DDCode, "String")))) Then ctrlName.Items.FindByValue(CStr(FnChkDBNull(DDCode, "String"))).Selected = True
        Catch
            Throw
        End Try

    End Function
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim strArr() As String, ctr1 As Integer, intSes As Integer, intAction As Integer
        Dim axn As String
        Try
            ' Parts 3 to 7 of the key string fill the key fields in order, part 2 is the action,
            ' and parts beyond 7 are ignored. Example: "a|b|C|B01|E9" with "|" as separator sets
            ' branch B01 and employee E9, and runs toolbar action "M".
            strArr = Split(KeyWords, StrSeperator)
            For intSes = 3 To strArr.Length - 1
                Select Case intSes
                    Case 3
                        TXTBranchID.Text = strArr(3).ToString
                    Case 4
                        TXTEmpNo.Text = strArr(4).ToString
                    Case 5
                        TXTYear.Text = strArr(5).ToString
                    Case 6
                        ' A month value not found in the list leaves the current month selection
                        ' unchanged.
                        Dim MonthItem As ListItem = CBOMonth.Items.FindByValue(strArr(6).ToString)
                        If Not IsNothing(MonthItem) Then
                            CBOMonth.ClearSelection()
                            MonthItem.Selected = True
                        End If
                    Case 7
                        TXTDesig.Text = strArr(7).ToString
                End Select
            Next
            If strArr.Length > 2 Then
                axn = strArr(2)
                Select Case axn
                    ' Action "C" keeps "C" as the tag but runs the toolbar as "M". An empty action
                    ' becomes "Z".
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
                ' With fewer than three parts the tag is set to "Z" and no toolbar action runs.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnAsgnSessionVar()
        'To save the current action when this form called from any other regular form as it's child
        'When Child Executes this value will be read and assigned to the screen tag of the child page
        Try
            ' The temporary tag saved in ViewState takes priority over the collection's
            ' evOprtnTag. Only its first character is stored.
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' A "G" action is passed to the child as "N". Example: "GX" stores "N", and "M1"
                ' stores "M".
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
        'this function will retreive Parent Page action & will be used to Screen Tag of the current page
        Try
            ' View-type screens always take "V". Other screens take the parent's action, which is
            ' then written to the collection and the dataset.
            If StrScrType = "V" Then ToolTxt.Value = "V" Else ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    Public Function FnSaveValues()
        Dim ArrFnRtn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ' Save passes the override flag as a string, while the fetch and delete methods pass
            ' it unconverted. Part 0 of the reply is returned and part 1 is the XML parsed back.
            ArrFnRtn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = ArrFnRtn(0)
            'Assign Session value from Child Page Key FieldS from OM Collection
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnRetValues() As String
        Dim ArrFnRtn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ' The four fetch methods share this identical body, so any difference in what comes
            ' back depends only on values already in the collection or dataset.
            ArrFnRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = ArrFnRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetUnauthorised() As String
        Dim ArrFnRtn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ArrFnRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = ArrFnRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetHistoryValues() As String
        Dim ArrFnRtn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ArrFnRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = ArrFnRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetDraftValues() As String
        Dim ArrFnRtn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ArrFnRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = ArrFnRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnDeleteValues() As String
        Dim ArrFnRtn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            ' Delete follows the same sequence but calls FnDeleteFrmDB. The reply still refreshes
            ' the collection and dataset before the tasks run.
            ArrFnRtn = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = ArrFnRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
End Class
