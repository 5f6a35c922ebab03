' Keeps this page's per-request state in hidden fields, ViewState and Session, fills the purpose
' dropdown, and passes the page dataset to an object-manager layer for saves and fetches. The
' query-string keys MID, SCR, MPT and ACR are merged into a pipe-joined hidden value. Its SCR
' segment then keys the session entries through which a parent page hands over an action and key
' field values. Every database round trip runs in the same order: FnAssignToDataset, stamp
' evDateTime, serialize ColnEntVar and dsFlds through objXmlMsg, call objOMan, then load the reply
' XML back into dsFlds. Session("ParentPgAction") is written by FnAsgnSessionVar and read back by
' FnRetSessionVar.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Resources
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTConstants
Imports WELNONO.OM_CustInfo
Imports TTDate.clsDateClass
Imports TTstring.clsStrings
Imports System.Web
Imports System.Web.UI
Imports System.Web.HttpServerUtility

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

#Region " Global Declarations "


#End Region

#Region " Define Functions "

#Region "Private Functions"


    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four pipe-separated segments in the order MID, SCR, MPT, ACR.
    ''' Each segment takes the query-string value when it is non-empty; otherwise it takes what
    ''' FnRetPageHdnVal returns for that position of the previous hidden value. For example,
    ''' ?MID=7&amp;SCR=AB&amp;MPT=P&amp;ACR=T yields "7|AB|P|T".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is captured first because the hidden field is overwritten segment by
            ' segment below, and the fallbacks must read the prior contents.
            Dim strPageValCon As String
            strPageValCon = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPageValCon, 1) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strPageValCon, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strPageValCon, 3) & "|"
            End If

            ' The last segment gets no trailing separator, unlike the first three.
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strPageValCon, 4)
            End If

            ' HdnStrTag is only changed when the fourth segment is non-empty, so an empty ACR
            ' keeps the tag the field already held.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch Exp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Ctrl is late-bound, so an object without a Checked member fails at run time, and the
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch Exp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact string "Y" checks the control; "y", "" or any other value clears it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch Exp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Turns a database value into a trimmed string with every CR and LF removed. The type name is
    ''' trimmed and compared case-insensitively. For String, a DBNull becomes ""; for Int16, Int32,
    ''' Int64 and Double, it becomes 0, which is returned as "0". Example: "  ab" &amp; vbCrLf &amp;
    ''' "cd " gives "abcd".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try

            Select Case UCase(Trim(CStr(StrType)))

                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If

                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select

            ' CRLF pairs go first, then lone CR and LF characters, so both Windows and bare line
            ' breaks vanish without leaving a space.
            strValue = Replace(strValue, Chr(13) + Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(CStr(strValue))

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Sets IsChildPage from the CHILD key. Absent gives False, "YES" gives True and "NO" gives
    ''' False; any other value leaves IsChildPage unchanged. The result is kept in ViewState so it
    ''' is available on later postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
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
        Catch Exp As Exception
            Throw
        End Try

    End Function

    Private Function FnGetItAction()
        Dim strScrId As String
        Try
            ' The screen id is the second segment built by FnInitScrSessions, and it prefixes the
            ' session keys a parent page sets for this screen.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both the toolbar action and the CALLED key string must be present; otherwise the
            ' function returns without touching the page.
            If Session(strScrId & "PrntTlBarAXN") Is Nothing Then Exit Function
            If Session(strScrId & "CALLED") Is Nothing Then Exit Function
            ' The action is written into evOprtnTag before the key fields are applied, because
            ' ProcRetKeyFldValFrmSes then sets the toolbar mode from those keys.
            FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
            ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))

        Catch Exp As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Builds one client-side FnTaskGroupsProp(...) call per TBLOMTASK row, with each line ending
    ''' in CRLF. The five flag values are lower-cased, and rows with an empty CTLID are skipped.
    ''' Example: CTLID=TxtA, ENABLE=N, VISIBLE=Y and the rest empty give
    ''' FnTaskGroupsProp('TxtA','n','y','','',''). When no row qualifies, TmpStr is never assigned,
    ''' and the caller's comparison with "" treats that as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim TotalRows As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim intCnt As Integer
            Dim TmpStr As String

            Dim strCtlId As String
            Dim StrVisible As String
            Dim strEnable As String
            Dim Strreadonly As String
            Dim Strrowhide As String
            Dim Strclearctl As String
            Dim StrFocus As String

            ' The upper bound is the row count minus one, so an empty table gives -1 and the loop
            ' body never runs.
            For intCnt = 0 To TotalRows
                Dim Rows As DataRow = dsFlds.Tables("TBLOMTASK").Rows(intCnt)

                strCtlId = "" ' Resetting the Var for every task.
                With Rows
                    strCtlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    strEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    Strreadonly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    Strrowhide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    Strclearctl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFocus = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                End With
                If Not strCtlId = "" Then
                    TmpStr = TmpStr & "FnTaskGroupsProp" & "('" & strCtlId & "','" & strEnable & "','" & StrVisible & "','" & Strreadonly & "','" & Strrowhide & "','" & Strclearctl & "')" & vbCrLf
                    ' FOCUSTOCTRL keeps its case. When several rows set it, the last non-empty one
                    ' wins.
                    If Not StrFocus = "" Then ViewState("FocusToCtrl") = StrFocus
                End If
            Next
            Return TmpStr
        Catch Exp As Exception
            Throw
        End Try
    End Function

    '#####################################################################################
    '##Procedure Name	    :	FnGetOMTaskGroup
    '##Arguments		        :	1. DataSet filled in current page class.
    '##Return Value		    :	None
    '##Function/Procedure   :	Builds the task group script. Then it registers it as the OMTask startup script.
    '##Function Type	    :	Function
    '#####################################################################################

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim TmpStr As String
            TmpStr = FnOMTaskGroupsProp(dsFlds)
            ' A script is registered only when at least one row produced a call. The Boolean
            ' passed to ProcRegStartOMTask says whether an "OMTask" startup script is already
            ' registered on the page.
            If Not TmpStr = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = TmpStr
                    ProcRegStartOMTask(TmpStr, False)
                Else
                    ViewState("OMTaskGroup") = TmpStr
                    ProcRegStartOMTask(TmpStr, True)
                End If
                ' Focus is applied after registration, using ViewState("FocusToCtrl"). Because
                ' ViewState persists, a focus target stored on an earlier request is applied again
                ' even if no current row set one.
                If ViewState("FocusToCtrl") <> Nothing Then SetFocus(ViewState("FocusToCtrl"))
            End If

        Catch Exp As Exception
            Throw
        End Try
    End Function


    '#####################################################################################
    '##Procedure Name	    :	FnAsgnCaptn
    '##Arguments		        :	
    '##Return Value		    :	Caption
    '##Function/Procedure   :	assign caption for the control's node in the XML document.
    '##Function Type	    :	private Function
    '#####################################################################################
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnRtn As Boolean
        Dim xmlNode As System.Xml.XmlNode
        Dim XMLSel As String
        Dim xmlCaptnNodes As System.Xml.XmlNodeList

        Try

            blnRtn = False
            ' Targets the Table element under DETAIL whose PageCtlName equals StrName and writes
            ' ResValue into its first PageCtlCaption child. An empty ResValue compares equal to
            ' Nothing here, so it never overwrites a caption.
            If Not ResValue = Nothing Then
                XMLSel = "DETAIL/" & "Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(XMLSel)
                If Not IsNothing(xmlNode) Then
                    xmlCaptnNodes = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodes.Count > 0 Then
                        xmlCaptnNodes.Item(0).InnerText = ResValue
                        blnRtn = True
                    End If
                End If
            End If
            ' ResValue is returned only when a caption node was actually updated. Otherwise the
            ' caption passed in comes back unchanged.
            If blnRtn = True Then Return ResValue Else Return strCaptn
        Catch Exp As Exception
            Throw
        End Try

    End Function

    '#####################################################################################
    '##Procedure Name	    :	FnAssgnSessValFrmOM
    '##Arguments		        :	None
    '##Return Value		    :	None
    '						OM Can return a value , which should be set as session variable and read in subsequent pages.
    '#####################################################################################
    Private Function FnAssgnSessValFrmOM()
        Try
            ' evOMSessionValue holds comma-separated name|value pairs, and each pair becomes a
            ' session entry. For example, "A|1,B|2" sets Session("A")="1" and Session("B")="2". An
            ' item without a pipe, such as "C", is skipped. For "D|x|y", only "x" is stored. Empty
            ' items from ",," are skipped.
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim SessPair As String() = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

                Dim intYCnt As Integer = (SessPair.Length) - 1
                Dim intXCnt As Integer
                For intXCnt = 0 To intYCnt
                    If Not SessPair(intXCnt) = "" Then
                        ' The declared size does not matter, because the Split result replaces the
                        ' array, and the Length check below is what guards index 1.
                        Dim StrSess(2) As String
                        StrSess = FnSplit(SessPair(intXCnt), "|")

                        If Not StrSess(0) = "" AndAlso StrSess.Length > 1 Then Session(StrSess(0)) = StrSess(1)
                    End If
                Next
            End If

        Catch Exp As Exception
            Throw
        End Try
    End Function
    '#####################################################################################
    '##Procedure Name	    :	FnSplit
    '##Arguments		        :	1. Input string
    '##Return Value		    :	Array
    '##Function/Procedure   :	splits the input string and returns an array
    '##Function Type	    :	private Function
    '#####################################################################################

    '	Purpose		To split the given string with the specied splitter
    '	Return		arr(XML Captions array)
    '	Parameters	Value - STring to be Splitted
    '			    Splitter - Splitter to be used for the string
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' VB's Split returns a one-element array holding "" for an empty input, so callers
            ' always receive at least one element.
            Return Split(Value, Splitter)
        Catch Exp As Exception
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Only CBOPurpose has a task: it is refilled with the list items for purpose
            ' "BRSBRIDFETCH". Any other id does nothing.
            Select Case CtlID

                Case Is = "CBOPurpose"
                    FnFillcombo(CBOPurpose, "BRSBRIDFETCH")

            End Select
        Catch Exp As Exception
            Throw
        End Try
    End Function

    ' Added for getting Dynamic Toolbar
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim StrArr() As String
        Dim StrArr1() As String
        Try
            ' HdnDynTlBrChange holds a "#"-separated value whose first field is compared with the
            ' current mode in ToolTxt. On a normal call, a value for a different mode is parked in
            ' ViewState("DynTlBar") and the hidden field is cleared. With IsFrmErrMsg True, a
            ' parked value is moved back only when its first field matches the current mode.
            ' Example: "E#..." with mode "V" is parked, and is restored on a later error-path call
            ' once the mode is "E".
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then 'Checking for dynamic Toolbar addinon to the page.
                    StrArr = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrArr(0) = Me.ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A missing ViewState entry compares equal to "" here, so nothing is split when no
                ' value was parked.
                If ViewState("DynTlBar") <> "" Then
                    StrArr1 = Split(ViewState("DynTlBar"), "#")

                    If StrArr1(0) = Me.ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch Exp As Exception
            Throw
        End Try
    End Function
    '#####################################################################################
    '##Procedure Name	    :	FnFillcombo
    '##Arguments		        :	    ctrlName  --- Combo Control
    '#####################################################################################
    Private Function FnFillcombo(ByVal ctrlName As WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim strItem As String = "<Select>"
            Dim strItemVal As String = ""
            Dim ds As DataSet
            Dim Ycnt, Xcnt As Integer

            ' The timestamp is set before the dataset is serialized, so the list request carries
            ' the current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is read before Items.Clear so that it can be reselected after
            ' the rebuild.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strItem = ctrlName.SelectedItem.Text
                strItemVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The "<Select>" entry with an empty value always comes first, so with no tables or no
            ' rows it is the only item.
            ctrlName.Items.Add(New WebControls.ListItem("<Select>", ""))
            If (ds.Tables.Count > 0) Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        Ycnt = .Rows.Count - 1
                        For Xcnt = 0 To Ycnt
                            ' With two or more columns, column 0 is the text and column 1 is the
                            ' value. A single column supplies both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New WebControls.ListItem(.Rows(Xcnt)(0), .Rows(Xcnt)(1)))
                            Else
                                ctrlName.Items.Add(New WebControls.ListItem(.Rows(Xcnt)(0), .Rows(Xcnt)(0)))
                            End If

                        Next
                    End If
                End With
            End If

            ' The value selected before the refill is selected again if it is in the rebuilt list.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strItemVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strItemVal, "String")).Selected = True
        Catch Exp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Loads the XML into a DataSet and sets every column of the first table to element mapping, so
    ''' GetXml writes each value as a child element whatever mapping the columns had when read.
    ''' Blank or whitespace-only input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Dim ds As DataSet
        Try
            If Trim(HdnCtlXml) <> "" Then
                ds = New DataSet()
                ds = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each tmpCol As DataColumn In ds.Tables(0).Columns
                    tmpCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = ds.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If

            Return HdnCtlXml
        Catch Exp As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Public Functions"

    '#####################################################################################
    '##Procedure Name	    :	ProcRetKeyFldValFrmSes			
    '##Arguments		        :	1. Key field values
    '##Return Value		    :	None
    '##Function/Procedure   :	Collects Key Field Value from the Session Created in Parent Browser Page and sets to the logical screen		  
    '##Function Type	    :	Public Function
    '#####################################################################################
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String) As Object

        Dim KeyWordValArr As String()
        Dim IntRowId As Integer
        Dim IntMaxRow As Integer
        Dim FinalKeyflg As String
        Dim Cnt As Integer

        Try
            ' Positions 0 and 1 of the split keys are not used here. Position 3 selects the
            ' matching CBOPurpose value, and an unmatched value keeps the current selection.
            ' Position 4 goes to FILFilePath, and position 2 is the toolbar mode. Example: five
            ' parts with "E", "P1" and "f.txt" at positions 2 to 4 select P1, set the path to
            ' f.txt and run toolbar action "E".
            KeyWordValArr = Split(KeyWords, StrSeperator)
            IntMaxRow = (KeyWordValArr.Length) - 1
            ' Starting at 3 and switching on the index only acts on parts 3 and 4 when they exist;
            ' any parts beyond index 4 are ignored.
            For Cnt = 3 To IntMaxRow
                Select Case Cnt
                    Case 3
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(KeyWordValArr(3).ToString)
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = KeyWordValArr(4).ToString()
                End Select
            Next

            If KeyWordValArr.Length > 2 Then
                Select Case KeyWordValArr(2)
                    ' Mode "C" is stored as "C" in ToolTxt, but the toolbar actions run for "M".
                    ' An empty mode becomes "Z".
                    Case "C"
                        ToolTxt.Value = KeyWordValArr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = KeyWordValArr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts, the mode is set to "Z" without calling
                ' FnToolbarActions.
                ToolTxt.Value = "Z"
            End If

        Catch Exp As Exception
            Throw
        End Try
    End Function

    '#####################################################################################
    '##Procedure Name	    :   FnAsgnSessionVar 
    '##Arguments		        :	None
    '##Return Value		    :	None
    '##Function/Procedure   :	Stores the parent page action in Session
    '##Function Type	    :	Public Function
    '#####################################################################################
    Public Function FnAsgnSessionVar()
        Try
            ' A pending ViewState("OprtnTagTemp") takes precedence over the evOprtnTag column.
            ' Only the first letter is saved, and "G" is mapped to "N". For example, "GX" stores
            ' "N" and "E1" stores "E".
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
        Catch Exp As Exception
            Throw
        End Try
    End Function

    '#####################################################################################
    '##Procedure Name	    :	FnRetSessionVar
    '##Arguments		        :	None
    '##Return Value		    :	None
    '##Function/Procedure   :	Sets action maode to the parent logical screen
    '                               and refills the parent logical screen
    '##Function Type	    :	Public Procedure
    '#####################################################################################
    Public Function FnRetSessionVar()
        Try
            ' View-type screens are forced to "V" regardless of session. Other screens take the
            ' parent action saved by FnAsgnSessionVar, which is then written into evOprtnTag
            ' before the page values are copied into the dataset.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")

            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch Exp As Exception
            Throw
        End Try
    End Function

    '#####################################################################################
    '##Procedure Name	    :	FnSaveValues
    '##Arguments		        :	None
    '##Return Value		    :	Error Message 
    '##Function/Procedure   :	Calls O/M To save posted values to the DB
    '##Function Type	    :	Public Function
    '#####################################################################################
    Public Function FnSaveValues()
        Dim StrAryValues() As String
        Try
            ' Page values go into dsFlds, and evDateTime is stamped before serialization, so the
            ' message carries the current input and time. Of the returned array, element 0 goes
            ' back to the caller. Element 1 is reply XML that FuncGetXMLString loads into
            ' ColnEntVar and dsFlds, while also filling StrRtnErrMsg.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrAryValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(StrAryValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return (StrAryValues(0))

        Catch Exp As Exception
            Throw
        End Try
    End Function

    '#####################################################################################
    '##Procedure Name	    :	FnRetValues
    '##Arguments		        :	None
    '##Return Value		    :	String
    '##Function/Procedure   :	Calls O/M to retrn values from the DB  
    '##Function Type	    :	Public Function
    '#####################################################################################
    Public Function FnRetValues() As String
        Dim StrAryValues() As String
        Try
            ' Same sequence as FnSaveValues but through FnFetchFrmDB, so dsFlds holds the fetched
            ' record when the function returns.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrAryValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrAryValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return (StrAryValues(0))

        Catch Exp As Exception
            Throw
        End Try

    End Function

    '#####################################################################################
    '##Procedure Name	    :	FnGetUnauthorised
    '##Arguments		        :	None
    '##Return Value		    :	String
    '##Function/Procedure   :	Calls O/M to retrn values from the DB  
    '##Function Type	    :	Public Function
    '#####################################################################################
    Public Function FnGetUnauthorised() As String
        Dim StrAryValues() As String
        Try
            ' The body matches FnRetValues step for step, so what is fetched depends only on the
            ' values already in ColnEntVar and dsFlds when it is called.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrAryValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrAryValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return (StrAryValues(0))
        Catch Exp As Exception
            Throw
        End Try

    End Function

    Public Function FnGetHistoryValues() As String
        Dim StrAryValues() As String
        Try
            ' Identical to FnRetValues; any difference in the result comes from the dataset state
            ' at call time.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrAryValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrAryValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return (StrAryValues(0))
        Catch Exp As Exception
            Throw
        End Try

    End Function

    Public Function FnGetDraftValues() As String
        Dim StrAryValues() As String
        Try
            ' Identical to FnRetValues as well, and it likewise overwrites dsFlds with the reply.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrAryValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrAryValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return (StrAryValues(0))
        Catch Exp As Exception
            Throw
        End Try

    End Function

#End Region

#End Region
End Class
