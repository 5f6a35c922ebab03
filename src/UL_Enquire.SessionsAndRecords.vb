' Provides the session, hidden-field, list and record-operation helpers of an enquiry page.
' FnInitScrSessions builds a four-part, pipe-separated value in HdnPageQryStrVal. Other methods
' read the screen name back from its second part to form session keys. Every data method follows
' one sequence: call FnAssignToDataset, stamp evDateTime, send the XML built from ColnEntVar and
' dsFlds to objOMan, load the returned XML back into those same objects, then run FnExecuteTask.
' The toolbar mode passes between ToolTxt, HdnDynTlBrChange, ViewState and the session key
' ParentPgAction.
#Region "Imports"
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Web.UI.HTMLControls
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports Microsoft.VisualBasic

Imports TTDataAccess
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports TTTDll.TagLib
Imports DAL_CustInfo
Imports OM_CustInfo
#End Region

Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

#Region "Private Variables"
#End Region

#Region "Objects"
#End Region

#Region "Asp Controls Declaration"
#End Region

#Region "Page Functions"
    ''' <summary>
    ''' Each of the four parts comes from its query key when that key is present. Otherwise it comes
    ''' from the same position of the previous hidden value, so a postback without a query string
    ''' keeps the earlier parts. With MID=M1, SCR=S1, MPT=P and ACR=A the result is "M1|S1|P|A".
    ''' </summary>
    Private Function FnInitScrSessions() As Object
        Try
            Dim StrPrevHdnVal As String = HdnPageQryStrVal.Value
            ' A missing key gives Nothing, and Nothing <> "" is False in VB string comparison, so
            ' a missing key takes the fallback branch just as an empty one does.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrevHdnVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPrevHdnVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPrevHdnVal, 3) & "|"
            End If
            ' The last part gets no trailing pipe, so the value always has exactly three
            ' separators.
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrPrevHdnVal, 4)
            End If
            ' HdnStrTag changes only when the fourth part is non-empty; otherwise it keeps
            ' whatever it held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads Checked through late binding, so Ctrl may be any control that has that member. An
    ''' object without it fails at run time and the exception is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact string "Y" checks the control; "y", "" or Nothing all clear it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String) As Object
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces DBNull with "" for String or 0 for the numeric type names, then strips line breaks
    ''' and trims. The result is therefore a string even for numeric types: a DBNull Int32 comes
    ''' back as "0". A value of " a" &amp; vbCrLf &amp; "b " becomes "ab".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) As Object
        Try
            ' The type name is trimmed and upper-cased before matching, so " int32" is treated as
            ' Int32.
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
            ' CRLF pairs are removed first, then any lone CR or LF, so no half of a pair is left
            ' behind.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD key means not a child page, and "YES" or "NO" must match exactly. Any other
    ''' value leaves IsChildPage as it was, and that value is still stored in ViewState.
    ''' </summary>
    Private Function FnVerifyChildPage() As Object
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both session keys are the screen name plus a suffix, and both must exist. The parent toolbar
    ''' action is written to evOprtnTag before the key values are restored from the CALLED entry.
    ''' </summary>
    Private Function FnGetItAction() As Object
        Try
            Dim StrScrName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrName & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrName & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(StrScrName & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(StrScrName & "CALLED")))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Produces one FnTaskGroupsProp call per TBLOMTASK row that has a control id, joined with
    ''' CRLF. The flag values are lower-cased. A row with CTLID TxtA, ENABLE "Y" and VISIBLE "N"
    ''' gives FnTaskGroupsProp('TxtA','y','n','','',''). If no row qualifies, StrTaskScript is never
    ''' assigned and Nothing is returned.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As Data.DataSet) As String
        Dim StrTaskScript As String
        Try
            Dim intCnt As Integer
            Dim StrClearCtl, StrCtlId, StrEnable, StrFocusCtl, StrReadOnly, StrRowHide, StrVisible As String
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim drTask As DataRow = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                StrCtlId = ""
                StrCtlId = Trim(FnChkDBNull(drTask("CTLID"), "String"))
                StrEnable = LCase(Trim(FnChkDBNull(drTask("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(drTask("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(drTask("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(drTask("ROWHIDE"), "String")))
                StrClearCtl = LCase(Trim(FnChkDBNull(drTask("CLEARCTL"), "String")))
                StrFocusCtl = Trim(FnChkDBNull(drTask("FOCUSTOCTRL"), "String"))
                If StrCtlId <> "" Then
                    StrTaskScript = StrTaskScript & "FnTaskGroupsProp('" & StrCtlId & "','" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtl & "')" & vbCrLf
                    ' A focus target is kept only from rows that have a control id. The last such
                    ' row wins, and ViewState holds it beyond this call.
                    If StrFocusCtl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusCtl
                    End If
                End If
                drTask = Nothing
            Next
            Return StrTaskScript
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the script in ViewState and registers it. The second argument tells
    ''' ProcRegStartOMTask whether an "OMTask" startup script is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As Data.DataSet) As Object
        Try
            Dim StrTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            If StrTaskGroup <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrTaskGroup
                    ProcRegStartOMTask(StrTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrTaskGroup
                    ProcRegStartOMTask(StrTaskGroup, True)
                End If
                ' FocusToCtrl is not cleared here, so a focus target stored on an earlier request
                ' is applied again.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Looks for the DETAIL/Table row whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue in the caller's document, then returns ResValue. The document
    ''' is left unchanged and strCaptn is returned when ResValue is empty or Nothing, when no row
    ''' matches, or when the row has no caption element.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnFound As Boolean
        Dim xmlCaptnNodes As System.Xml.XmlNodeList
        Dim xmlCtlNode As System.Xml.XmlNode
        Try
            blnFound = False
            Dim StrXPath As String
            If ResValue <> Nothing Then
                StrXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlCtlNode = xmlDoc.SelectSingleNode(StrXPath)
                If Not IsNothing(xmlCtlNode) Then
                    xmlCaptnNodes = xmlCtlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodes.Count > 0 Then
                        xmlCaptnNodes.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If blnFound Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated key|value pairs, each written into Session. For
    ''' example "A|1,B|2" sets Session("A") to "1" and Session("B") to "2". Empty entries such as
    ''' those from ",," are skipped, and a repeated key keeps its last value.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() As Object
        Try
            Dim intCnt, intUBound As Integer
            Dim StrSessVals(), StrSessPair() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrSessVals = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intUBound = StrSessVals.Length - 1
                For intCnt = 0 To intUBound
                    If StrSessVals(intCnt) <> "" Then
                        ReDim StrSessPair(2)
                        ' The split replaces the array sized above. An entry without a "|" is
                        ' skipped. Any parts after the second are ignored.
                        StrSessPair = FnSplit(StrSessVals(intCnt), "|")
                        If StrSessPair(0) <> "" AndAlso StrSessPair.Length > 1 Then
                            Session(StrSessPair(0)) = StrSessPair(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the VB Split, so an empty Value gives a single-element array holding "" rather than an
    ''' empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrParts() As String = Split(Value, Splitter)
            Return StrParts
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only CBOPurpose has a control-specific task: refilling it from the "AcctEnq" list. Any other
    ''' id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String) As Object
        Try
            Select Case CtlID
                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "AcctEnq")
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first '#' part of HdnDynTlBrChange names the toolbar mode it belongs to. On a normal
    ''' call, a change for a mode other than ToolTxt is parked in ViewState and the field is
    ''' cleared. On an error-message call, it is restored once ToolTxt matches again. Example: "E#x"
    ''' parked while ToolTxt is "V" returns when ToolTxt is "E".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False) As Object
        Try
            Dim StrDynTlBar(), StrVwDynTlBar() As String
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrDynTlBar = Split(HdnDynTlBrChange.Value, "#")
                    If StrDynTlBar(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrVwDynTlBar = Split(CStr(ViewState("DynTlBar")), "#")
                    If StrVwDynTlBar(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = CStr(ViewState("DynTlBar"))
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Asks objOMan for the items of strPurpose, passing the XML of the current values with a fresh
    ''' evDateTime. It then rebuilds the list behind a leading "&lt;Select&gt;" entry with an empty
    ''' value. With two or more columns, column 0 is the text and column 1 the value; with one
    ''' column, it serves as both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String) As Object
        Try
            Dim dsList As Data.DataSet
            Dim intCnt, intUBound As Integer
            Dim StrSelText As String = "<Select>"
            Dim StrSelValue As String = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            Dim dtList As DataTable
            ' The selection is captured before Items.Clear, which discards it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelText = ctrlName.SelectedItem.Text
                StrSelValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                dtList = dsList.Tables(0)
                If dtList.Rows.Count > 0 Then
                    intUBound = dtList.Rows.Count - 1
                    For intCnt = 0 To intUBound
                        If dtList.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CStr(dtList.Rows(intCnt)(0)), CStr(dtList.Rows(intCnt)(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(dtList.Rows(intCnt)(0)), CStr(dtList.Rows(intCnt)(0))))
                        End If
                    Next
                End If
                dtList = Nothing
            End If
            ' The previous value is selected again only when it is still in the rebuilt list;
            ' FindByValue returns Nothing otherwise.
            If Not IsNothing(ctrlName.Items.FindByValue(CStr(FnChkDBNull(StrSelValue, "String")))) Then ctrlName.Items.FindByValue(CStr(FnChkDBNull(StrSelValue, "String"))).Selected = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets every column of the first table to element mapping, so a value read from an attribute
    ''' is written back as a child element. GetXml is called on the whole DataSet, so any other
    ''' tables are included. Blank or whitespace input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Try
            Dim dsAttr As Data.DataSet
            Dim dcAttr As DataColumn
            If Trim(HdnCtlXml) <> "" Then
                dsAttr = New Data.DataSet
                dsAttr = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each dcAttr In dsAttr.Tables(0).Columns
                    dcAttr.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = dsAttr.Tables(0).DataSet.GetXml()
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits KeyWords by StrSeperator. Parts 3 and 4 restore the purpose and the file path, and
    ''' part 2 gives the toolbar mode; parts 0 and 1 are not used here. The loop acts only on
    ''' indexes that exist, so a shorter string skips them. For parts {k0,k1,"C","P1","x.txt"}, P1
    ''' is selected if listed, FILFilePath becomes "x.txt", ToolTxt shows "C" and FnToolbarActions
    ''' runs "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String) As Object
        Dim intCnt, intUBound As Integer
        Dim StrKeyVals() As String
        Try
            StrKeyVals = Split(KeyWords, StrSeperator)
            intUBound = StrKeyVals.Length - 1
            For intCnt = 3 To intUBound
                Select Case intCnt
                    Case 3
                        ' The purpose value is selected only when it is in the list.
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(StrKeyVals(3).ToString())
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = StrKeyVals(4).ToString()
                End Select
            Next
            If StrKeyVals.Length > 2 Then
                Select Case StrKeyVals(2)
                    Case "C"
                        ToolTxt.Value = StrKeyVals(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyVals(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A key string of fewer than three parts sets "Z" without running any toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the first letter of the pending operation tag as ParentPgAction. It uses ViewState's
    ''' OprtnTagTemp when set and evOprtnTag otherwise, with "G" mapped to "N". So "GX" stores "N"
    ''' and "EDIT" stores "E". An empty OprtnTagTemp compares equal to Nothing and falls through to
    ''' evOprtnTag.
    ''' </summary>
    Public Function FnAsgnSessionVar() As Object
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(CStr(ViewState("OprtnTagTemp")), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CStr(ViewState("OprtnTagTemp")), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Screens of type "V" always use "V"; others take ParentPgAction, where a missing session
    ''' entry becomes "". The mode is pushed into evOprtnTag before FnAssignToDataset runs.
    ''' </summary>
    Public Function FnRetSessionVar() As Object
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CStr(Session("ParentPgAction"))
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Database Functions"
    ''' <summary>
    ''' FnSetToDB returns an array: element 1 is XML that is loaded back into ColnEntVar and dsFlds,
    ''' and element 0 becomes the result. FnExecuteTask runs only after the returned values have
    ''' been loaded. blnAllowOverride is passed as a string here but as a Boolean to the fetch and
    ''' delete calls.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Try
            FnAssignToDataset()
            Dim StrRetVal() As String
            ' The timestamp is set just before serialising, so each request carries the time it
            ' was sent.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRetVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(StrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrRetVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fetches through FnFetchFrmDB and loads the reply into the same objects before FnExecuteTask
    ''' runs.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim StrRetVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrRetVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues call for call. Nothing here distinguishes the request, so any
    ''' difference comes from values already in ColnEntVar or dsFlds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim StrRetVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrRetVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues; the kind of data returned depends only on what the data set
    ''' holds before the call.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim StrRetVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrRetVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues, returning element 0 of the fetch reply.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim StrRetVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRetVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrRetVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence, sent through FnDeleteFrmDB. The reply XML is still loaded into the shared
    ''' objects, so the page reflects what the delete returned.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim StrRetVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRetVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrRetVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
