' Code-behind for a page that adds a Collection record. It carries the MID, SCR, MPT and ACR
' query-string values across postbacks in a hidden field, restores field values and the toolbar
' mode from session keys, fills the Purpose list and builds client-side task-group script from OM
' data. Each toolbar action follows the same steps: FnAssignToDataset, stamp evDateTime, serialize
' ColnEntVar and dsFlds to XML, call objOMan, parse the returned XML back into the same ColnEntVar
' and dsFlds, then run FnExecuteTask. Later methods read state shared through ViewState keys,
' Session keys and the hidden fields.
Imports System
Imports System.Threading
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Security.Permissions
Imports System.Data

Imports TTextManipul
Imports WELNONOFRW.FRW.TTDateDiff.DateDiff
Imports WELNONOFRW.FRW.TTPageCtlPropSet
Imports WELNONOFRW.FRW.TTXMLMessage

Imports WELNONO.OM_CustInfo

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Error text written back by FuncGetXMLString after every OM call in the toolbar functions.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Schema text written back by FuncGetXMLString together with StrRtnErrMsg.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Dataset serialized with ColnEntVar for every OM request and refilled from each OM reply.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' Entity collections sent with dsFlds to FuncSetXMLString and refilled by FuncGetXMLString.
    ''' </summary>
    Dim ColnEntVar() As Collection

    ''' <summary>
    ''' A value of "V" makes FnRetSessionVar force view mode instead of reading the parent action
    ''' from Session.
    ''' </summary>
    Dim StrScrType As String
    ''' <summary>
    ''' Set from the CHILD query value and copied to ViewState so later postbacks can read it.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' Holds "MID|SCR|MPT|ACR" so the values survive postbacks that arrive without the query
    ''' string.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Receives the fourth (ACR) part of HdnPageQryStrVal whenever that part is non-empty.
    ''' </summary>
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds a "#"-separated toolbar state whose first part is compared with the mode in ToolTxt.
    ''' </summary>
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOPurpose As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents FILFilePath As Global.System.Web.UI.HtmlControls.HtmlInputFile

#Region "User Define Function"

#Region "Screen Session Retrieval Function"

    ''' <summary>
    ''' Rebuilds the hidden value one part at a time. Each part comes from the query string when
    ''' present and non-empty, and otherwise from the same position of the previous value. Example:
    ''' previous "M1|S1|P1|A1" and a request carrying only SCR=S2 gives "M1|S2|P1|A1". A missing key
    ''' returns Nothing, which VB compares equal to "", so a missing key also falls back.
    ''' </summary>
    Private Function FnInitScrSessions()
        Dim strPrevQryStr As String
        Try
            ' The old value is saved first because the lines below overwrite the hidden field
            ' before all four parts have been read from it.
            strPrevQryStr = HdnPageQryStrVal.Value

            If Not (Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevQryStr, 1) & "|"
            End If

            If Not (Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 2) & "|"
            End If

            If Not (Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 3) & "|"
            End If

            If Not (Request.QueryString("ACR") = "") Then
                ' The last part gets no trailing "|", so the value always has four parts.
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 4)
            End If

            ' An empty ACR leaves HdnStrTag with whatever value it already had.
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4).ToString
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Error msg function for checkbox"
    ''' <summary>
    ''' Reads Checked late-bound, so any control with a Boolean Checked property works; returns "Y"
    ''' or "N".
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
    ''' Only an exact "Y" checks the control; "y", "" or any other value unchecks it.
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

#Region "Function to Check data null or empty value"

    ''' <summary>
    ''' DBNull becomes "" for "String" and 0 for the numeric type names. The type name is matched
    ''' without regard to case or surrounding spaces. Every line-break character is then removed and
    ''' the result is trimmed, so "a" &amp; vbCrLf &amp; "b " returns "ab". Replace returns a
    ''' String, so a DBNull Int32 comes back as "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        ' PURPOSE : CONVERT VALUE FROM DB TO SUIT UI DATA TYPE
        Dim FldType As String
        Try
            FldType = UCase(Trim(StrType))

            Select Case FldType
                Case UCase("String")
                    If IsDBNull(strValue) = True Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then
                        strValue = 0
                    End If
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            strValue = Trim(strValue)

            Return strValue

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to get the Child page value"

    ''' <summary>
    ''' A missing CHILD sets False and exactly "YES" or "NO" set True or False. Any other value,
    ''' such as "yes", leaves IsChildPage unchanged before it is copied to ViewState.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf (Request.QueryString("CHILD") = "YES") Then
                IsChildPage = True
            ElseIf (Request.QueryString("CHILD") = "NO") Then
                IsChildPage = False
            End If
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to assign parent page toolbar action, parent Id and called "
    ''' <summary>
    ''' The session keys are prefixed with the screen id, the second part of HdnPageQryStrVal.
    ''' Nothing happens unless both the parent toolbar action and the CALLED key string are in
    ''' Session. In that case the action becomes evOprtnTag before the key fields are restored.
    ''' </summary>
    Private Function FnGetItAction()
        Dim ScrId As String
        Try

            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(ScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(ScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to call the tasks for offline from OM cache "

    ''' <summary>
    ''' Turns each TBLOMTASK row with a non-empty CTLID into one line
    ''' "FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clearctl')". The flag values
    ''' are lower-cased, while CTLID and FOCUSTOCTRL keep their case. With no qualifying rows
    ''' StrRVal is never assigned and Nothing is returned.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim StrRVal As String
        Dim i As Integer
        Dim StrCtlID As String
        Dim StrEnableVal As String
        Dim StrVisibleVal As String
        Dim StrReadonlyVal As String
        Dim StrRowHide As String
        Dim StrClrCtl As String
        Dim StrFocus As String
        Dim dRow As DataRow
        Try
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                StrCtlID = ""
                ' FnChkDBNull turns a null CTLID into "", and the check below then skips the row.
                StrCtlID = Trim(FnChkDBNull(dRow("CTLID"), "String"))
                StrEnableVal = LCase(Trim(FnChkDBNull(dRow("ENABLE"), "String")))
                StrVisibleVal = LCase(Trim(FnChkDBNull(dRow("VISIBLE"), "String")))
                StrReadonlyVal = LCase(Trim(FnChkDBNull(dRow("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(dRow("ROWHIDE"), "String")))
                StrClrCtl = LCase(Trim(FnChkDBNull(dRow("CLEARCTL"), "String")))
                StrFocus = Trim(FnChkDBNull(dRow("FOCUSTOCTRL"), "String"))

                If Not StrCtlID = "" Then
                    StrRVal += "FnTaskGroupsProp('" & StrCtlID & "','" & StrEnableVal & "','" & StrVisibleVal & "','" & StrReadonlyVal & "','" & StrRowHide & "','" & StrClrCtl & "')" & vbCrLf

                    ' A later row with a non-empty focus control overwrites an earlier one, so the
                    ' last such row wins.
                    If Not StrFocus = "" Then
                        Me.ViewState("FocusToCtrl") = StrFocus
                    End If
                End If

                dRow = Nothing
            Next
            Return StrRVal

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Registers the generated script and keeps a copy in ViewState("OMTaskGroup"). The Boolean
    ''' passed to ProcRegStartOMTask tells it whether an "OMTask" startup script is already
    ''' registered on the page.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Dim StrRunTaskGrp As String
        Try
            StrRunTaskGrp = FnOMTaskGroupsProp(dsFlds)
            ' A Nothing result from FnOMTaskGroupsProp compares equal to "" in VB, so an empty
            ' task table registers nothing.
            If Not StrRunTaskGrp = "" Then
                If (Me.IsStartupScriptRegistered("OMTask")) = False Then
                    Me.ViewState("OMTaskGroup") = StrRunTaskGrp
                    ProcRegStartOMTask(StrRunTaskGrp, False)
                Else
                    Me.ViewState("OMTaskGroup") = StrRunTaskGrp
                    ProcRegStartOMTask(StrRunTaskGrp, True)
                End If
                ' FocusToCtrl may still hold a value from an earlier request, because only
                ' non-empty focus values are written to ViewState.
                If Not Me.ViewState("FocusToCtrl") = Nothing Then
                    SetFocus(CStr(Me.ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Language Function"
    ''' <summary>
    ''' Looks for the DETAIL/Table node whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue. That edit changes the passed document in place. ResValue is
    ''' returned only when that write happened; otherwise strCaptn comes back unchanged. An empty
    ''' ResValue compares equal to Nothing, so it is ignored.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strXPath As String
            Dim xmlPgCtlNode As System.Xml.XmlNode
            Dim xmlPgCtlSubnodeList As System.Xml.XmlNodeList
            Dim bln As Boolean = False
            If ResValue <> Nothing Then
                strXPath = "DETAIL/" & _
                             "Table[PageCtlName='" & StrName & _
                             "']/PageCtlName"

                xmlPgCtlNode = xmlDoc.SelectSingleNode(strXPath)

                If Not IsNothing(xmlPgCtlNode) Then
                    xmlPgCtlSubnodeList = xmlPgCtlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlPgCtlSubnodeList.Count > 0 Then
                        xmlPgCtlSubnodeList.Item(0).InnerText = ResValue
                        bln = True
                    End If
                End If
            End If

            If bln Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to assign value from OM Data Set"
    ''' <summary>
    ''' Copies "key|value" pairs from evOMSessionValue into Session as strings. Example: "A|1,,B|2"
    ''' sets Session("A")="1" and Session("B")="2", and skips the empty entry between the commas.
    ''' Anything after a second "|" is ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Dim ScrConstant As String
        Dim DSValue As String()
        Dim SubSesValue As String()

        Dim i As Integer
        Dim j As Integer
        Try
            If FnRtnColValue("evOMSessionValue") = "" Then Exit Function

            DSValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

            For j = 0 To DSValue.Length - 1
                If DSValue(j) = "" Then Continue For
                ReDim SubSesValue(2)
                SubSesValue = FnSplit(DSValue(j), "|")

                ' An entry without a "|" has no value and is skipped.
                If SubSesValue(0) = "" OrElse SubSesValue.Length < 2 Then Continue For


                Session(SubSesValue(0)) = SubSesValue(1)
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' VB Split always returns at least one element, so an empty Value gives a single "" entry.
    ''' Callers rely on this when they index element 0.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Dim strRetValue() As String
        Try
            strRetValue = Split(Value, Splitter)
            Return strRetValue

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function for Dropdown clicked page call same page"

    ''' <summary>
    ''' Only CBOPurpose has a task here; any other control id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID

                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "Collection")

            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Record modify status after so many changes in page."
    ''' <summary>
    ''' On a normal postback, a pending state whose mode differs from ToolTxt is moved into
    ''' ViewState("DynTlBar") and the hidden field is cleared. On an error path, the saved state is
    ''' put back only when its mode matches ToolTxt again. Example: "M#..." saved while ToolTxt is
    ''' "S" is restored by a later error call made while ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim strSes() As String
        Dim strCntState() As String
        Try
            If Not IsFrmErrMsg Then

                If HdnDynTlBrChange.Value <> "" Then
                    strCntState = Split(HdnDynTlBrChange.Value, "#")

                    If strCntState(0) <> ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If Me.ViewState("DynTlBar") <> "" Then

                    strCntState = Split(Me.ViewState("DynTlBar"), "#")

                    If strCntState(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function


#End Region

#Region "Function to fill dropdown of Purpose"
    ''' <summary>
    ''' Reloads the list from OM items for strPurpose and keeps the current selection when it can.
    ''' The "&lt;Select&gt;" entry with value "" is always first. A result table with two or more
    ''' columns gives text from column 0 and value from column 1; a single-column table uses column
    ''' 0 for both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim strListItm As String
        Dim strVal As String
        Dim objListDs As DataSet
        Dim Listdt As DataTable
        Dim icnt As Integer
        Dim k As Integer

        Try

            strListItm = "<Select>"
            strVal = ""
            ' The timestamp is stamped before serializing so that the list request carries the
            ' current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            objListDs = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If Not IsNothing(ctrlName.SelectedItem) Then
                strListItm = ctrlName.SelectedItem.Text
                strVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            'Please the Select option in the list box
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If objListDs.Tables.Count > 0 Then
                Listdt = objListDs.Tables(0)
                If Listdt.Rows.Count > 0 Then
                    For k = 0 To Listdt.Rows.Count - 1
                        If Listdt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(Listdt.Rows(k).Item(0), Listdt.Rows(k).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(Listdt.Rows(k).Item(0), Listdt.Rows(k).Item(0)))
                        End If
                    Next
                End If
                Listdt = Nothing
            End If
            ' The earlier value is selected again only when it is still in the reloaded list;
            ' FindByValue returns Nothing otherwise. With no earlier selection the value is "" and the
            ' placeholder is selected.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strVal, "String")).Selected = True

        Catch
            Throw
        End Try


    End Function
#End Region

#Region "Function to change the attribute in dataset "
    ''' <summary>
    ''' Sets every column of the first table to Element mapping, so GetXml writes each column as a
    ''' child element of its row. Whitespace-only input returns "" without parsing.
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Dim OBJCOL As DataColumn
        Dim OBJDS As DataSet
        Try
            If Not Trim(HdnCtlXml) = "" Then
                OBJDS = New DataSet
                OBJDS = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each OBJCOL In OBJDS.Tables(0).Columns
                    OBJCOL.ColumnMapping = Data.MappingType.Element
                Next
                HdnCtlXml = OBJDS.Tables(0).DataSet.GetXml()
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

#Region "Function to fecth the key field val from Session"
    ''' <summary>
    ''' This function will fecth the data from session key words and 
    ''' pass the value according to key word on UI page
    ''' </summary>

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        ' KeyWords is split on StrSeperator. Part 3 is the purpose value, part 4 is the file path
        ' and part 2 is the toolbar mode. Example parts [x, y, "C", "P1", "f.txt"]: P1 is selected
        ' if listed, the path is set to f.txt, ToolTxt is set to "C" and the "M" action runs. The
        ' loop starts at index 3, so shorter arrays skip the field assignments, and parts after
        ' index 4 are ignored.
        Dim strKeyValues() As String
        Dim i As Integer
        Dim StrOprtnTag As String

        Try
            strKeyValues = Split(KeyWords, StrSeperator)
            For i = 3 To strKeyValues.Length - 1
                Select Case i
                    Case 3
                        ' The stored purpose is selected only when it is one of CBOPurpose's items.
                        Dim PurposeItem As ListItem = CBOPurpose.Items.FindByValue(strKeyValues(3).ToString)
                        If Not IsNothing(PurposeItem) Then
                            CBOPurpose.ClearSelection()
                            PurposeItem.Selected = True
                        End If
                    Case 4
                        FILFilePath.Value = strKeyValues(4).ToString

                End Select
            Next

            If strKeyValues.Length > 2 Then
                Select Case strKeyValues(2)

                    ' Mode "C" is kept in ToolTxt, but the toolbar runs as "M".
                    Case "C"
                        ToolTxt.Value = strKeyValues(2)
                        FnToolbarActions("M", True)

                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)

                    Case Else
                        ToolTxt.Value = strKeyValues(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' KeyWords with fewer than three parts leaves mode "Z" and runs no action.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to Assign Session Variables and Return Session Variables"

#Region "Function to Set Session variables from Page to Session"
    ''' <summary>
    ''' Stores the first character of the operation tag as the parent action, taking it from
    ''' ViewState("OprtnTagTemp") when set and from evOprtnTag otherwise. "G" is stored as "N", so
    ''' "GX" gives "N" and "M1" gives "M". FnRetSessionVar reads this value back.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If Not Me.ViewState("OprtnTagTemp") = Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
                End If
            ElseIf Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                Session("ParentPgAction") = "N"
            Else
                Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
            End If
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Function to Return Session Variables from Session to Page"
    ''' <summary>
    ''' The mode is written to evOprtnTag and FnAssignToDataset runs afterwards, so the dataset
    ''' reflects the restored mode.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try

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

#End Region

#Region "Functions Invoked From Toolbar"

#Region "SAVE VALUES"
    ''' <summary>
    ''' FnAssignToDataset must run before serializing, or the request carries stale field values.
    ''' Element 0 of the OM reply is returned to the caller. Element 1 is XML parsed back into
    ''' ColnEntVar and dsFlds before FnExecuteTask runs. Here blnAllowOverride is passed as a
    ''' String, while the fetch calls pass it unconverted.
    ''' </summary>
    Public Function FnSaveValues()
        Dim strTempArray() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTempArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strTempArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strTempArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "RETRIEVE VALUES"
    ''' <summary>
    ''' Same steps as FnSaveValues, using FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim strTempArray() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTempArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTempArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strTempArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "GET UNAUTHORISED"
    ''' <summary>
    ''' The arguments are identical to those of FnRetValues. Any difference in the result comes from
    ''' values already placed in ColnEntVar and dsFlds before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim strTempArray() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTempArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTempArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strTempArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "GET HISTORY"
    ''' <summary>
    ''' Identical fetch call; the history request differs only by state set before this method runs.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim strTempArray() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            strTempArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTempArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strTempArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "GET RECORD IN DRAFT"
    ''' <summary>
    ''' Identical fetch call; the draft request differs only by state set before this method runs.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim strTempArray() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTempArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTempArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strTempArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region


#Region "DELETE VALUES"
    ''' <summary>
    ''' Same steps as the fetch functions, using FnDeleteFrmDB. The reply is also parsed back into
    ''' ColnEntVar and dsFlds, so FnExecuteTask sees the state after the delete.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim strTempArray() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTempArray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTempArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strTempArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
