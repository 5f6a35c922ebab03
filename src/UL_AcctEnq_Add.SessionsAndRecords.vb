' Code-behind logic for a data-entry page that keeps its query-string context in a hidden field,
' moves values between page controls, session, view state and a shared field dataset, and sends
' that dataset to a server object for saving and fetching. FnInitScrSessions should run before
' methods that read positions of HdnPageQryStrVal, such as FnGetItAction, because they build
' session keys from it. FnGetOMTaskGroup turns a task table into one client script and registers
' it, and FnOMTaskGroupsProp supplies that script. The save and fetch methods all follow one
' order: copy the page into the dataset, stamp evDateTime, serialise ColnEntVar and dsFlds, call
' the server, then parse the reply back into the same objects.
Imports System.Xml
Imports System.Web
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page
#Region "Global Declaration"
#End Region

#Region "FnInitScrSessions->For Initialisation of Session variables which are to be stored "
    ''' -----------------------------------------------------------------------------
    ''' Procedure   : FnInitScrSesions
    ''' Description : To set the value & store in Hidden variable for retrieving the Session values in Postback
    ''' -----------------------------------------------------------------------------
    Private Function FnInitScrSessions()
        ' Builds four segments separated by "|" from MID, SCR, MPT and ACR. Each segment comes
        ' from the query string when present. Otherwise it comes from FnRetPageHdnVal at the same
        ' position of the earlier hidden value, so a postback without a query string keeps the
        ' context it had.
        Try
            Dim strSid As String
            ' strSid keeps the earlier value, because HdnPageQryStrVal.Value is overwritten on the
            ' next assignment and the fallbacks below must read the old text.
            strSid = HdnPageQryStrVal.Value
            ' A missing key gives Nothing, and VB string comparison treats Nothing as "", so
            ' missing and empty keys both take the fallback.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strSid, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strSid, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strSid, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' The last segment gets no trailing "|", so the finished value has four parts and
                ' three separators.
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strSid, 4)
            End If
            ' HdnStrTag is only overwritten when position 4 yields text, so an empty result leaves
            ' its earlier value in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region " Returns Boolean value depends on Yes or No for Update in DB "
    ''' <summary>
    ''' Ctrl is untyped, so Checked is resolved late at run time, and a control without a Checked
    ''' property throws here. The result is the text "Y" or "N", not a Boolean.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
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
#End Region
#Region " Populate Value depends on Yes or No in Corresponding Field in page  "
    ''' <summary>
    ''' This is the inverse of FnRtnBlnValue. Only the exact text "Y" checks the control, while "y",
    ''' "" or any other value unchecks it.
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
#End Region
#Region "Handles the Null or DBNull value and Returns Default Value of VB DataTYpe "
    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	FnChkDBNull
    ''' Description	:	To handle the NULL and DBNull value
    ''' -----------------------------------------------------------------------------
    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            ' The type name is trimmed and compared in upper case, so " string " matches String.
            ' Only DBNull is replaced, and an unlisted type leaves the value as it came in.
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
            ' Line breaks are removed for every type and the result is trimmed. For example, "AB"
            ' & vbCrLf & "C " becomes "ABC". Replace returns text, so a DBNull Int32 comes back as
            ' the string "0".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "For Page Elements intialisation and Page_Load "
    ''' -----------------------------------------------------------------------------
    ''' Procedure   : FnVerifyChildPage
    ''' Description : Sets the child page flag from the query string and keeps it in the view state
    ''' -----------------------------------------------------------------------------
    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD key gives False. A value other than "YES" or "NO" leaves IsChildPage
            ' as it already was.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ' The flag is stored in view state so it is available on later postbacks without the
            ' query string.
            ViewState.Item("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Perform clear task to push data in the enviornment col "
    Private Function FnGetItAction() As Object
        Try
            Dim strSid As String
            ' Session keys are prefixed with position 2 of the hidden context value, so each
            ' context keeps its own PrntTlBarAXN and CALLED entries.
            strSid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session entries must exist. The operation tag is then set to the parent's
            ' action before the key fields and toolbar action are restored from the CALLED text.
            If Session(CStr(strSid & "PrntTlBarAXN")) IsNot Nothing Then
                If Session(CStr(strSid & "CALLED")) IsNot Nothing Then
                    FnChangeColValues(("evOprtnTag"), CStr(Session(CStr(strSid & "PrntTlBarAXN"))), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(CStr(strSid & "CALLED"))))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "OMTaskGroups Related code-Starts Here"
#Region " Sets the Properties of the Controls on the Page.."
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim i As Integer
            Dim dRow As DataRow
            Dim strCtlID As String
            Dim strEnable As String
            Dim strVisible As String
            Dim strReadonly As String
            Dim strRowHide As String
            Dim strFocusToCtrl As String
            Dim strClearCtl As String
            With dsFlds
                ' Each table row adds one script line. The flags are lower-cased, while the
                ' control ID and focus target keep their case. For example, CTLID "txtA", ENABLE
                ' "True", VISIBLE "FALSE" gives FnTaskGroupsProp('txtA','true','false',...).
                For i = 0 To .Tables("TBLOMTASK").Rows.Count - 1
                    dRow = .Tables("TBLOMTASK").Rows(i)
                    strCtlID = ""
                    strCtlID = Trim(FnChkDBNull(dRow.Item("CTLID"), "String"))
                    strEnable = LCase(Trim(FnChkDBNull(dRow.Item("ENABLE"), "String")))
                    strVisible = LCase(Trim(FnChkDBNull(dRow.Item("VISIBLE"), "String")))
                    strReadonly = LCase(Trim(FnChkDBNull(dRow.Item("READONLY"), "String")))
                    strRowHide = LCase(Trim(FnChkDBNull(dRow.Item("ROWHIDE"), "String")))
                    strClearCtl = LCase(Trim(FnChkDBNull(dRow.Item("CLEARCTL"), "String")))
                    strFocusToCtrl = Trim(FnChkDBNull(dRow.Item("FOCUSTOCTRL"), "String"))
                    'Prepare the client side script only for those controls which has to be enabled/disabled/.. etc
                    If strCtlID <> "" Then
                        ' The result is built on the function's own return variable, which starts
                        ' as Nothing. If no row has a CTLID, the function returns Nothing, which
                        ' callers compare as equal to "".
                        FnOMTaskGroupsProp &= "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & strVisible & "','" & strReadonly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                        If strFocusToCtrl <> "" Then
                            ' When several rows name a focus target, the last one wins. Rows
                            ' without a CTLID never set focus.
                            ViewState("FocusToCtrl") = strFocusToCtrl
                        End If
                    End If
                    dRow = Nothing
                Next
            End With
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Calls the control property procedure & register the property "
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroup As String
            strOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            ' An empty script skips both registration and focus.
            If strOMTaskGroup <> "" Then
                ' Both branches store the script in view state. The second argument tells
                ' ProcRegStartOMTask whether a startup script with the key "OMTask" is already
                ' registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If
                ' ViewState survives postbacks, so a focus target stored by an earlier request is
                ' still applied when this table named none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#End Region

#Region "For Updation and Reteiving and changing properties of controls From DB"
    ''' <summary>
    ''' Finds the Table element under the root DETAIL whose PageCtlName equals StrName, and writes
    ''' ResValue into its first PageCtlCaption child in place. For example, ResValue "Amount" with a
    ''' matching node returns "Amount". With no match, or an empty ResValue (which equals Nothing
    ''' for strings), strCaptn is returned unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnResVal As Boolean
            Dim xmlNdList As XmlNodeList
            Dim xmlNd As XmlNode
            Dim strXPath As String
            blnResVal = False
            If ResValue <> Nothing Then
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnResVal = True
                    End If
                End If
            End If
            If blnResVal = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    Private Function FnAssgnSessValFrmOM()
        Try
            ' evOMSessionValue is read from the environment collection as a comma-separated list
            ' of key and value pairs, which are copied into session state.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim arrOM(), ArrSessions() As String
                Dim i, j As Integer
                arrOM = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                j = arrOM.Length - 1
                For i = 0 To j
                    If arrOM(i) <> "" Then
                        ReDim ArrSessions(2)
                        ' Each entry has the form "key|value". For example, "A|1,B|2" sets
                        ' Session("A") = "1" and Session("B") = "2". A non-empty entry with no "|"
                        ' is skipped. Text after a second "|" is ignored.
                        ArrSessions = FnSplit(arrOM(i), "|")
                        If ArrSessions(0) <> "" AndAlso ArrSessions.Length > 1 Then
                            Session(ArrSessions(0)) = ArrSessions(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Wraps the VB Split function. Splitting an empty string gives a single empty element, so
    ''' callers still receive an array of length one.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only CBOPurpose has a special task, which reloads it from the "AcctEnq" list. Any other ID
    ''' does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "AcctEnq")
            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' HdnDynTlBrChange holds "#"-separated text whose first part is compared with ToolTxt. On a
    ''' normal call, text for a different action is moved into view state and the field is cleared.
    ''' On an error call, the stored text is put back when its action matches again. For example,
    ''' "E#x" with ToolTxt "M" is stored, then restored later when ToolTxt is "E".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim strTmp() As String
                    strTmp = Split(HdnDynTlBrChange.Value, "#")
                    If strTmp(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strTmp() As String
                    strTmp = Split(ViewState("DynTlBar"), "#")
                    If strTmp(0) = ToolTxt.Value Then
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
    ''' Stamps evDateTime before the list request is serialised, then rebuilds the list with
    ''' "&lt;Select&gt;" (value "") first. Column 0 becomes the text, and column 1 becomes the value
    ''' when a second column exists; otherwise column 0 serves as both. For example, the row
    ''' ("Savings","S") adds text Savings with value S.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsList As DataSet
            Dim dtmsg As DataTable
            Dim intRows As Integer
            Dim intCount As Integer
            Dim strFText As String = "<Select>" ' Stores the generated String
            Dim strFVAlue As String = "" ' Stores the generated String
            FnChangeColValues(("evDateTime"), FnDateTimeStamp(Global_asax.DateFormat), False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current value is read before Items.Clear so the same entry can be reselected
            ' after reloading.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strFText = ctrlName.SelectedItem.Text
                strFVAlue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                With dsList.Tables(0)
                    If .Rows.Count > 0 Then
                        intRows = .Rows.Count - 1
                        For intCount = 0 To intRows
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem((.Rows(intCount)(0)), .Rows(intCount)(1)))
                            Else
                                ctrlName.Items.Add(New ListItem((.Rows(intCount)(0)), (.Rows(intCount)(0))))
                            End If
                        Next intCount
                    End If
                End With
            End If
            ' If the earlier value is not in the new list, FindByValue returns Nothing and no entry
            ' is selected again. With no earlier selection the value is "", which matches the
            ' "<Select>" entry.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strFVAlue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strFVAlue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
#Region "Change the Attribute of the Control"
    ''' <summary>
    ''' Applied the Mapping Type as Element, returns the Dataset as a XML string.
    ''' It is applied to pass the Control Information as Element form to the Server
    ''' </summary>
    ''' <param name="HdnCtlXml">XML value of the hidden control</param>
    ''' <returns>Returns Dataset as a XML String</returns>
    ''' <remarks></remarks>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        ' Loads the XML into a dataset and maps every column of the first table as an element. A
        ' column read from an attribute such as a="1" is then written by GetXml as <a>1</a>.
        ' Whitespace-only input returns "".
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim dsCtl As New DataSet
                Dim QCol As DataColumn
                dsCtl = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each QCol In dsCtl.Tables(0).Columns
                    QCol.ColumnMapping = Data.MappingType.Element
                Next
                ' Tables(0).DataSet is dsCtl itself, so GetXml writes every table, but only the
                ' first table was remapped.
                HdnCtlXml = dsCtl.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function
#End Region
#Region " For setting values for Page Privileges "
    ''' -----------------------------------------------------------------------------
    ''' Procedure   : ProcRetKeyFldValFrmSes
    ''' Description : Retrieve Key fld values from session 
    ''' -----------------------------------------------------------------------------
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String) As Object
        Dim i As Integer
        Dim j As Integer
        Dim arrKeyWords() As String
        Dim operator_ As String
        Try
            ' Position 2 is the toolbar action, position 3 the purpose value and position 4 the
            ' file path. Positions 0 and 1 and anything past 4 are not used here. Because the loop
            ' starts at 3 and stops at the array end, short input simply skips the purpose and
            ' path.
            arrKeyWords = Split(KeyWords, StrSeperator)
            j = arrKeyWords.Length - 1
            For i = 3 To j
                Select Case i
                    Case 3
                        ' The restored value is selected only when it exists in CBOPurpose by now.
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(arrKeyWords(3).ToString)
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = arrKeyWords(4).ToString
                End Select
            Next
            ' With fewer than three parts,
            ' ToolTxt becomes "Z" and no toolbar action runs.
            If arrKeyWords.Length > 2 Then
                operator_ = arrKeyWords(2)
                ' "C" keeps ToolTxt as "C" but runs toolbar action "M". An empty action becomes
                ' "Z", and any other value runs as given. For example, parts (x, y, "C", "P1")
                ' select P1 when present and call FnToolbarActions("M", True).
                Select Case operator_
                    Case "C"
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions(("M"), True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrKeyWords(2)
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

#Region " For updation and Retrieval of values from DB "
#Region " Set Values in Session variable to show in child screen "
    Public Function FnAsgnSessionVar() As Object
        Try
            ' The temporary tag in view state takes priority over evOprtnTag. Only the first
            ' letter is kept, and "G" is stored as "N". For example, "GX" gives "N" and "EDIT"
            ' gives "E". FnRetSessionVar later reads this session value.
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
#End Region
#Region " Retrieve value from S1 variables and set it to ToolText value "
    Public Function FnRetSessionVar()
        Try
            ' A screen type of "V" always forces "V". Otherwise the parent action stored by
            ' FnAsgnSessionVar is used, then written to evOprtnTag and copied into the dataset.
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
#End Region
#Region " Submitting Data in to DB "
    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	FnSaveValues
    ''' Description	:	Submit Values to DB
    ''' -----------------------------------------------------------------------------
    Public Function FnSaveValues()
        ' Element 1 of the reply is XML parsed back into ColnEntVar and dsFlds so the page
        ' reflects the server's result. Element 0 is returned to the caller.
        Dim StrReturn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues(("evDateTime"), FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The override flag is passed as its text form, "True" or "False".
            StrReturn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrReturn(0)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region " Return Values from DB "
    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	FnRetValues
    ''' Description	:	Returns values from DataBase
    ''' -----------------------------------------------------------------------------
    Public Function FnRetValues() As String
        ' Follows the same sequence as FnSaveValues, but calls FnFetchFrmDB and passes the
        ' override flag without converting it.
        Dim StrReturn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues(("evDateTime"), FnDateTimeStamp(Global_asax.DateFormat), False)
            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), (blnAllowOverride))
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrReturn(0)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Reterive the Pending Deals List"
    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	FnGetUnauthorised
    ''' Description	:	Returns Unauthorised deals
    ''' -----------------------------------------------------------------------------
    Public Function FnGetUnauthorised() As String
        ' The request sent here is the same as in FnRetValues. Only the method name differs.
        Dim StrReturn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues(("evDateTime"), FnDateTimeStamp(Global_asax.DateFormat), False)
            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), (blnAllowOverride))
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrReturn(0)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Reterive the History List"
    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	FnGetHistoryValues
    ''' Description	:	Returns Values from Database
    ''' -----------------------------------------------------------------------------
    Public Function FnGetHistoryValues() As String
        ' The request sent here is the same as in FnRetValues, and the reply is handled the same
        ' way.
        Dim StrReturn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues(("evDateTime"), FnDateTimeStamp(Global_asax.DateFormat), False)
            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrReturn(0)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Reterive the DRAFT List"
    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	FnGetDraftValues
    ''' Description	:	Returns Values from Database
    ''' -----------------------------------------------------------------------------
    Public Function FnGetDraftValues() As String
        ' The request sent here is the same as in FnRetValues, and element 0 of the reply is
        ' returned.
        Dim StrReturn() As String
        Try
            FnAssignToDataset()
            FnChangeColValues(("evDateTime"), FnDateTimeStamp(Global_asax.DateFormat), False)
            StrReturn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrReturn(0)
        Catch
            Throw
        End Try
    End Function
#End Region
#End Region

End Class
