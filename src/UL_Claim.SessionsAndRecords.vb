' Moves the claim page's data between its controls, a dataset and the back-end object manager
' (objOMan). FnInitDataset builds the dataset named DETAIL with four tables, each holding one
' empty row. The save, fetch, unauthorised, history, draft and delete routines serialize that
' dataset with objXmlMsg.FuncSetXMLString, pass it to objOMan, and parse element 1 of the reply
' back with FuncGetXMLString. Each of these routines first calls FnAssignToDataset and stamps
' evDateTime, then returns element 0 and calls FnExecuteTask(False). Session and ViewState carry
' state across postbacks and between parent and child pages, in keys such as ParentPgAction, the
' screen id plus "CALLED", DynTlBar, OMTaskGroup and IsChildPage.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.OM_CustInfo
Imports System.Xml
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTConstant
Imports WELNONOFRW.FRW.TTControls
Partial Public Class UL_Claim
    Inherits System.Web.UI.Page


#Region "Reserved HTML Control Variables Declaration"

    '****** Reserved Variable of HTML Controls *********

    'Reserved variable for holding QueryString value of Calling Forms

    'Reserved variable for holding value in ToolBar Change Event

    'Reserved variable for holding Dynamic ToolBar Code While Record Modify
    '****** End of Reserved Variable ********************

#End Region

#Region "User Defined Function "

    'Function for get Boolean
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        ' Ctrl is late-bound, so any object with a Checked property works and maps to "Y" or "N".
        ' An object without one raises an error, which is rethrown.
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch Err As Exception
            Throw
        End Try
    End Function
    'handling Null value
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)

        ' The type name is matched ignoring case and surrounding spaces. DBNull becomes "" for
        ' String and 0 for the numeric names. Every CR and LF is then removed and the result is
        ' trimmed, so "A" & vbCrLf & "B " returns "AB", and a numeric DBNull comes back as "0".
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

            strValue = Replace(strValue, Chr(13) + Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch Err As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' A missing CHILD value sets IsChildPage to False, "YES" sets it True and "NO" sets it False.
    ''' Any other value leaves IsChildPage as it was. Whatever the outcome, it is then kept in
    ''' ViewState for later postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            'CHILD variable(Querystring variable) passes from Search Formwhen "OLD" Child button is clicked
            'CHILD variable(Querystring variable) passes from ITEMADDXN Formwhen "New" Child button is clicked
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
        Catch Err As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The screen id is field 2 of the hidden page query string value. Only when both the parent
    ''' toolbar action and the "CALLED" keyword string exist in Session is the action copied into
    ''' evOprtnTag. The keyword string is then pushed back into the controls.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session.Item(StrScrId & "PrntTlBarAXN") Is Nothing = False Then
                If Session.Item(StrScrId & "CALLED") Is Nothing = False Then
                    FnChangeColValues("evOprtnTag", Session.Item(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session.Item(StrScrId & "CALLED"))
                End If
            End If
        Catch Err As Exception
            Throw
        End Try
        Return Nothing
    End Function

#Region "Task Management"
    'To Get the parameter value in OMTaskGroup
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Builds one client script call per TBLOMTASK row with a non-blank CTLID, such as
        ' FnTaskGroupsProp('TXTRefiId','y','n','','',''). The flags are lowercased, while CTLID
        ' keeps its case. Rows with a blank CTLID, including the empty row FnInitDataset adds, are
        ' skipped. If no row qualifies, the string is never assigned and Nothing is returned,
        ' which VB compares equal to "".
        Try
            Dim drOMTask As DataRow
            Dim i As Integer
            Dim strOMTaskGroup, strCTLID, strROWHIDE, strVISIBLE, strREADONLY, strFOCUSTOCTRL, strEnable, strCLEARCTL As String
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drOMTask = dsFlds.Tables("TBLOMTASK").Rows(i)
                strCTLID = ""
                strCTLID = Trim(FnChkDBNull(drOMTask("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(drOMTask("ENABLE"), "String")))
                strVISIBLE = LCase(Trim(FnChkDBNull(drOMTask("VISIBLE"), "String")))
                strREADONLY = LCase(Trim(FnChkDBNull(drOMTask("READONLY"), "String")))
                strROWHIDE = LCase(Trim(FnChkDBNull(drOMTask("ROWHIDE"), "String")))
                strCLEARCTL = LCase(Trim(FnChkDBNull(drOMTask("CLEARCTL"), "String")))
                strFOCUSTOCTRL = Trim(FnChkDBNull(drOMTask("FOCUSTOCTRL"), "String"))
                If strCTLID <> "" Then
                    strOMTaskGroup = strOMTaskGroup & "FnTaskGroupsProp('" & strCTLID & "','" & strEnable & "','" & strVISIBLE & "','" & strREADONLY & "','" & strROWHIDE & "','" & strCLEARCTL & "')" & vbCrLf
                    ' A row may also name a control to focus. Each such row calls SetFocus and
                    ' overwrites ViewState("FocusToCtrl"), so the last row with a focus target is
                    ' the one kept.
                    If strFOCUSTOCTRL <> "" Then
                        ViewState("FocusToCtrl") = strFOCUSTOCTRL
                        SetFocus(strFOCUSTOCTRL)
                    End If
                End If
                drOMTask = Nothing
            Next
            Return strOMTaskGroup
        Catch Err As Exception
            Throw
        End Try

    End Function
    'To Register the OMTaskGroup Script
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        ' Runs only when the built script is non-empty. The script is always kept in
        ' ViewState("OMTaskGroup"). The branches differ only in the flag passed to
        ' ProcRegStartOMTask, which is True when an "OMTask" startup script is already registered.
        Try
            Dim strOMTaskGroup As String
            strOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroup <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If
            End If
        Catch Err As Exception
            Throw
        End Try
        Return Nothing

    End Function

#End Region

    'To assign caption according to language selected

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        ' Finds the DETAIL/Table node whose PageCtlName equals StrName and overwrites its first
        ' PageCtlCaption with ResValue. The change is made in xmlDoc itself. ResValue is returned
        ' only when that write happened; a missing node, a missing caption element, or a Nothing
        ' or empty ResValue (equal under VB string rules) returns strCaptn unchanged.
        Try
            Dim BLNASGLBL As Boolean = False
            If ResValue <> Nothing Then
                Dim tmpnodelist1 As XmlNodeList
                Dim StrNodeName As String
                Dim tmpnode As XmlNode
                StrNodeName = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                tmpnode = xmlDoc.SelectSingleNode(StrNodeName)
                If Not IsNothing(tmpnode) Then
                    tmpnodelist1 = tmpnode.ParentNode.SelectNodes("PageCtlCaption")
                    If tmpnodelist1.Count > 0 Then
                        tmpnodelist1.Item(0).InnerText = ResValue
                        BLNASGLBL = True
                    End If
                End If
            End If
            If BLNASGLBL = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch Err As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" entries. For example, "A|1,B|2" sets
    ''' Session("A") = "1" and Session("B") = "2". Empty entries and entries with an empty key are
    ''' skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim StrSessionValue() As String
            Dim strSesAftEValue() As String
            Dim b As Integer
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrSessionValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For b = 0 To StrSessionValue.Length - 1
                    If StrSessionValue(b) <> "" Then
                        ReDim strSesAftEValue(2)
                        ' Each entry must be "key|value". An entry without "|" is skipped, and any
                        ' text after a second "|" is dropped, so "A|1|2" stores "1".
                        strSesAftEValue = FnSplit(StrSessionValue(b), "|")
                        If strSesAftEValue(0) <> "" AndAlso strSesAftEValue.Length > 1 Then
                            Session(strSesAftEValue(0)) = strSesAftEValue(1)
                        End If
                    End If
                Next
            End If
        Catch Err As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Wraps the VB Split function. An empty Value gives a one-element array holding "", so callers
    ''' indexing element 0 do not fail on empty input.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim arrString() As String
            arrString = Split(Value, Splitter)
            Return arrString
        Catch Err As Exception
            Throw
        End Try
    End Function


    Private Function FnCtlSpecTasks(ByVal CtlID As String)

        Try
            Select Case CtlID
            End Select
        Catch Err As Exception
            Throw
        End Try
    End Function


#End Region

    ''' <summary>
    ''' HdnDynTlBrChange holds a "mode#..." string whose first field is compared with the current
    ''' toolbar mode in ToolTxt. On a normal call, a pending change for a different mode is parked
    ''' in ViewState("DynTlBar") and the hidden field is cleared. For example, "M#..." is parked
    ''' while ToolTxt is "Z".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If Not HdnDynTlBrChange.Value = "" Then
                    Dim TlChgStr() As String
                    TlChgStr = Split(HdnDynTlBrChange.Value, "#")
                    If Not TlChgStr(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim TlChgStr() As String
                    TlChgStr = Split(ViewState("DynTlBar"), "#")
                    If TlChgStr(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch Err As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Reloads the drop-down from objOMan.FnRtnListItem for strPurpose, after stamping evDateTime
    ''' so the request carries the current time. The previously selected value is captured first so
    ''' it can be reselected after the list is rebuilt.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim StrSelectText As String = "<Select>"
            Dim StrSelectVal As String = ""
            Dim dsItems As DataSet
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsItems = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelectText = ctrlName.SelectedItem.Text
                StrSelectVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' "<Select>" with value "" always sits first. If the earlier value is no longer
            ' returned, nothing is explicitly selected and the list falls back to its first item.
            ctrlName.Items.Add(New ListItem("<Select>", ""))


            If dsItems.Tables.Count > 0 Then
                Dim dt As DataTable
                Dim ctr, intRow As Integer
                dt = dsItems.Tables(0)
                If dt.Rows.Count > 0 Then
                    intRow = dt.Rows.Count - 1
                    For ctr = 0 To intRow
                        ' A result table with two or more columns uses column 0 as the text and
                        ' column 1 as the value. A single-column table uses column 0 for both.
                        If dt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dt.Rows(ctr)(0), dt.Rows(ctr)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dt.Rows(ctr)(0), dt.Rows(ctr)(0)))
                        End If
                    Next
                End If
                dt = Nothing
            End If
            Dim SelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(StrSelectVal, "String"))
            If Not IsNothing(SelItem) Then
                SelItem.Selected = True
            End If
        Catch Err As Exception
            Throw
        End Try
    End Function
#Region "Retrieve key value from Session"
    ''' <summary>
    ''' KeyWords is split on StrSeperator. Element 2 is the toolbar mode, element 4 goes to
    ''' TXTRefiId and element 5 to TXTRefiAc; elements 0, 1 and 3 are not used here. Because the
    ''' loop stops at the last element present, a short string leaves the text boxes untouched. For
    ''' example, {"x","y","C","","R1","A1"} fills R1 and A1, sets ToolTxt to "C" and runs toolbar
    ''' action "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim arrKeyWords() As String
            Dim ctrlCnt, ctr As Integer

            arrKeyWords = Split(KeyWords, StrSeperator)
            ctrlCnt = arrKeyWords.Length - 1
            For ctr = 3 To ctrlCnt
                Select Case ctr
                    Case 3

                    Case 4
                        CType(TXTRefiId, System.Web.UI.WebControls.TextBox).Text = arrKeyWords(4).ToString
                    Case 5
                        CType(TXTRefiAc, System.Web.UI.WebControls.TextBox).Text = arrKeyWords(5).ToString
                    Case Else
                End Select
            Next
            If arrKeyWords.Length > 2 Then
                Dim strTmpStr As String
                strTmpStr = arrKeyWords(2)
                Select Case strTmpStr
                    Case "C"
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case "" 'Do not write else function to parent beacuse child page will open null value exit in query string then parent toolbar will open in add new mmode
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than two separators in the keywords, only ToolTxt is set to "Z" and no toolbar
                ' action runs.
                ToolTxt.Value = "Z"
            End If
        Catch Err As Exception
            Throw
        End Try
    End Function
#End Region
    ' To assign session value for the parent page variable 
    Public Function FnAsgnSessionVar()
        ' Stores the first character of the operation tag in Session("ParentPgAction"), mapping
        ' "G" to "N", so "GX" stores "N" and "MOD" stores "M". The tag comes from
        ' ViewState("OprtnTagTemp") when that is set, otherwise from evOprtnTag.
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
        Catch Err As Exception
            Throw
        End Try
    End Function

    ' To retrieve from the session variable 
    Public Function FnRetSessionVar()
        ' Reverses FnAsgnSessionVar by copying the saved action into ToolTxt and evOprtnTag.
        ' FnAssignToDataset then runs so dsFlds reflects the restored mode.
        Try
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch Err As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ' To save the data 
    Public Function FnSaveValues() As Object
        ' FnGridUpdate runs before FnAssignToDataset so that grid edits are in place before the
        ' dataset is serialized. Element 1 of the reply is XML that refreshes ColnEntVar and
        ' dsFlds, and element 0 is returned to the caller.
        Try
            FnGridUpdate()
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArrReturn() As String
            strArrReturn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strArrReturn(0)
            FnExecuteTask(False)
            ' After saving, the grid's data source and columns are cleared, so the grid shows
            ' nothing until it is bound again.
            datagrid_claim.DataSource = Nothing
            datagrid_claim.Columns.Clear()

        Catch Err As Exception
            Throw
        End Try
    End Function

    ' To fetch record

    Public Function FnRetValues() As String
        ' Follows the same sequence as FnSaveValues without the grid update. It calls FnFetchFrmDB
        ' and returns element 0 of the reply.
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArrReturn() As String
            strArrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strArrReturn(0)
            FnExecuteTask(False)
        Catch Err As Exception
            Throw
        End Try
    End Function


    'Sub routine for getting XML 
    Public Function FuncGetXMLString(ByVal strXMLString As String)
        ' Cuts the GRID section out of the reply XML into strXMLHeader1, which FnGetUnauthorised
        ' reads straight afterwards. strXMLStart ends just after the 16-character
        ' "<datagrid_claim>" tag. The substring starts at "<GRID>", and its length is the position
        ' of "</GRID>" minus the length of strXMLStart minus 2, so the result depends on where
        ' "<GRID>" sits after that tag.
        Try

            Dim strXMLStart As String
            strXMLStart = Mid(strXMLString, 1, InStr(strXMLString, "<datagrid_claim>") + 15)
            Dim Subheader1 As String
            Subheader1 = Mid(strXMLString, InStr(strXMLString, "<GRID>"), InStr(strXMLString, "</GRID>") - Len(strXMLStart) - 2)
            strXMLHeader1 = Subheader1
        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Fetches the record like FnRetValues, then also loads the grid. The GRID section becomes a
    ''' dataset, and a copy of it is both written as XML into btnHidden and bound to the grid. The
    ''' grid is then disabled, so these rows are shown read-only.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArrReturn() As String
            strArrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FuncGetXMLString(strArrReturn(1))
            dsclaim = objTdll.FnXMLToDS(strXMLHeader1, "")
            Dim ds1 As DataSet
            ds1 = dsclaim.Copy()
            btnHidden.Value = ds1.GetXml()
            datagrid_claim.DataSource = ds1
            datagrid_claim.DataBind()
            FnGetUnauthorised = strArrReturn(0)
            FnExecuteTask(False)
            datagrid_claim.Enabled = False
        Catch Err As Exception
            Throw
        End Try
    End Function

    ' To Get History Value 
    Public Function FnGetHistoryValues() As String
        ' Uses the same fetch sequence as FnRetValues through FnFetchFrmDB and returns element 0
        ' of the reply.
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArrReturn() As String
            strArrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strArrReturn(0)
            FnExecuteTask(False)
        Catch Err As Exception
            Throw
        End Try
    End Function
    ' To Get draft values  
    Public Function FnGetDraftValues() As String
        ' Uses the same fetch sequence as FnRetValues through FnFetchFrmDB and returns element 0
        ' of the reply.
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArrReturn() As String
            strArrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strArrReturn(0)
            FnExecuteTask(False)
        Catch Err As Exception
            Throw
        End Try
    End Function

    ' To Delete values  
    Public Function FnDeleteValues() As String
        ' Uses the same sequence as the fetch routines but calls FnDeleteFrmDB. Element 1 of the
        ' reply still refreshes dsFlds.
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strArrReturn() As String
            strArrReturn = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strArrReturn(0)
            FnExecuteTask(False)
        Catch Err As Exception
            Throw
        End Try
    End Function
    ' TO Initialise the dataset 
    Public Function FnInitDataset()
        ' Replaces dsFlds with a new dataset named DETAIL. Each of its four tables gets its single
        ' row before its columns are added. Columns added to a table that already has rows give
        ' that row DBNull, which FnChkDBNull turns into "".
        Try
            dsFlds = New DataSet()
            Dim drFlds As DataRow
            Dim colwCol As DataColumnCollection
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tClaim")
            drFlds = dsFlds.Tables("SAM_tClaim").NewRow()
            dsFlds.Tables("SAM_tClaim").Rows.Add(drFlds)
            colwCol = dsFlds.Tables("SAM_tClaim").Columns
            With colwCol
                .Add("DRefiId", Type.GetType("System.String"))
                .Add("RefiId", Type.GetType("System.String"))
                .Add("RefiAc", Type.GetType("System.String"))
                .Add("ClaimNo", Type.GetType("System.String"))
                .Add("ClaimAmt", Type.GetType("System.String"))
                .Add("EligiId", Type.GetType("System.String"))

                .Add("Totamt", Type.GetType("System.String"))
                .Add("TXTClaimAmt", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROL")
            drFlds = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drFlds)
            colwCol = dsFlds.Tables("TBLCONTROL").Columns
            With colwCol
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("datagrid_claim", Type.GetType("System.String"))

            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drFlds = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFlds)
            colwCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With colwCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With
            ' TBLOMTASK starts with one row whose CTLID is empty. FnOMTaskGroupsProp skips rows
            ' with an empty CTLID, so this row alone emits no script.
            dsFlds.Tables.Add("TBLOMTASK")
            drFlds = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drFlds)
            colwCol = dsFlds.Tables("TBLOMTASK").Columns
            With colwCol
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch Err As Exception
            Throw
        End Try
    End Function
End Class
