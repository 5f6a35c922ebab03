' Code-behind for a page that edits one investment record: it keeps the page's query-string
' context in a pipe-delimited hidden field, moves data between screen controls and a
' one-row-per-table DataSet, and exchanges that DataSet as XML with objOMan to save, fetch or
' delete. FnInitDataset must build dsFlds before the database methods or FnOMTaskGroupsProp read
' its tables by name. Each database method copies the screen into the DataSet, stamps evDateTime,
' sends the XML, then parses the reply back into the same ColnEntVar and dsFlds. TBLOMTASK rows
' from the reply become JavaScript calls registered as a startup script. Parent and popup pages
' pass actions and key values through Session entries, with ViewState keeping state across
' postbacks.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Imports TTTUserTasks
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Data
Imports System.Math
Imports TTDateFuncWeb.FRWDateUtil
Imports WELNONOFRW
Imports System.Xml.XPath
Imports System.Xml
Imports System.Web.HttpServerUtility
Imports System.IO.StringWriter
Imports System.Data.OleDb
Imports System.Security.Principal

Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four pipe-separated fields in the order MID, SCR, MPT, ACR. A
    ''' non-empty query-string value wins for its position; otherwise the value FnRetPageHdnVal
    ''' gives for that position of the previous hidden value is kept, so context survives postbacks
    ''' that carry no query string. For example, ?MID=5&amp;SCR=X&amp;MPT=P&amp;ACR=Q gives
    ''' "5|X|P|Q".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim strQryStringValues As String
            ' The old value is captured first because HdnPageQryStrVal is overwritten on the next
            ' lines, while the fallbacks must still read positions from the previous string.
            strQryStringValues = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = CStr(Request.QueryString("MID")) & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strQryStringValues, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & CStr(Request.QueryString("SCR")) & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strQryStringValues, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & CStr(Request.QueryString("MPT")) & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strQryStringValues, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' ACR is appended without a trailing pipe, so the result has four fields separated
                ' by three pipes.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & CStr(Request.QueryString("ACR"))
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strQryStringValues, 4)
            End If
            ' The fourth field is copied into HdnStrTag only when it is non-empty, so an empty ACR
            ' leaves the existing tag unchanged.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads Checked through late binding and maps checked to "Y" and unchecked to "N". A control
    ''' without a Checked member raises an error at run time, which is rethrown. FnSetBlnValue does
    ''' the reverse.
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
    ''' Only the exact string "Y" checks the control; "y", "N", "" or any other value unchecks it.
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
    ''' This function is to check if the DB value passed is null , this is mainly used when populating values from DB to the screen controls
    ''' </summary>
    ''' <param name="strValue">It accepts value from Db for populating to screen control</param>
    ''' <returns>If dbvalue is objct then null returns empty sting else dbvalue returns</returns>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and upper-cased, so "string" and " String " both match.
            ' DBNull becomes "" for String and 0 for the four numeric names. Any other type name
            ' leaves DBNull in place for the lines below.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' All CR and LF characters are removed and the result is trimmed, so the function
            ' yields a string even for numbers: DBNull with "Int32" gives 0 and then "0", and "
            ' ab" & vbCrLf & "cd " gives "abcd".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD key means not a child page, and "YES" or "NO" set the flag. Any
            ' other value leaves IsChildPage as it already was. The result is then stored in
            ' ViewState so later postbacks can read it.
            If Request.QueryString.Item("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString.Item("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString.Item("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            Me.ViewState.Item("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the screen code from field 2 of HdnPageQryStrVal and looks up the Session entries
    ''' "&lt;code&gt;PrntTlBarAXN" and "&lt;code&gt;CALLED". Nothing happens unless both are set.
    ''' The parent toolbar action is written into evOprtnTag before the popup return string is
    ''' replayed, because ProcRetKeyFldValFrmSes may itself run toolbar actions.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrPgSession As String
            StrPgSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgSession + "PrntTlBarAXN") Is Nothing = False Then
                If Session(StrPgSession + "CALLED") Is Nothing = False Then
                    FnChangeColValues("evOprtnTag", Session(StrPgSession + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrPgSession + "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This function is to Return the different properties to be set at runtime like enabled,visible,readonly etc.
    ''' </summary>
    ''' <param name="dsFlds">It accepts the dataset returned from component.</param>
    ''' <returns>returns the complete javascript funtion,which is then registrered in xform</returns>
    ''' <remarks> Called from FnGetOMTaskGroup user defined function.</remarks>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Emits one FnTaskGroupsProp(...) call per TBLOMTASK row with a non-empty CTLID; the flag
        ' values are lower-cased. For example, CTLID "TXTAcctID" with ENABLE "N" and the other
        ' flags "Y" gives FnTaskGroupsProp('TXTAcctID','n','y','y','y','y'). Rows with an empty
        ' CTLID are skipped, focus entry included. If several rows name a focus control, the last
        ' one is kept in ViewState. With no qualifying rows the string stays Nothing.
        Try
            Dim i As Integer
            Dim StroMTaskGroupString As String
            Dim CtlId, ENABLE, VISIBLE, [READONLY], ROWHIDE, CLEARCTL, FocusToCtrl As String
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(i)
                    FocusToCtrl = ""
                    CtlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    ENABLE = LCase((Trim(FnChkDBNull(.Item("ENABLE"), "String"))))
                    VISIBLE = LCase((Trim(FnChkDBNull(.Item("VISIBLE"), "String"))))
                    [READONLY] = LCase((Trim(FnChkDBNull(.Item("READONLY"), "String"))))
                    ROWHIDE = LCase((Trim(FnChkDBNull(.Item("ROWHIDE"), "String"))))
                    CLEARCTL = LCase((Trim(FnChkDBNull(.Item("CLEARCTL"), "String"))))
                    FocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If CtlId <> "" Then
                        StroMTaskGroupString = StroMTaskGroupString & "FnTaskGroupsProp('" & CtlId & "','" & ENABLE & "','" & VISIBLE & "','" & [READONLY] & "','" & ROWHIDE & "','" & CLEARCTL & "')" & vbCrLf
                        If FocusToCtrl <> "" Then
                            Me.ViewState.Item("FocusToCtrl") = FocusToCtrl
                        End If
                    End If
                End With
            Next i
            Return StroMTaskGroupString
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' A Nothing or empty script compares equal to "" here, so nothing is registered and focus is
    ''' not moved. Otherwise the script is saved in ViewState "OMTaskGroup" in both branches, and
    ''' ProcRegStartOMTask is told whether "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StroMTaskString As String
            StroMTaskString = FnOMTaskGroupsProp(dsFlds)
            If StroMTaskString <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState.Item("OMTaskGroup") = StroMTaskString
                    ProcRegStartOMTask(StroMTaskString, False)
                Else
                    Me.ViewState.Item("OMTaskGroup") = StroMTaskString
                    ProcRegStartOMTask(StroMTaskString, True)
                End If
                ' FocusToCtrl lives in ViewState, so a value left by an earlier request still sets
                ' focus if the current rows name no focus control.
                If Me.ViewState.Item("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(Me.ViewState.Item("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This function is to write the customized captions from component to the xml form 
    ''' </summary>
    ''' <param name="xmlDoc">XmlDocument object, contains the detail xml from the component.</param>  
    ''' <param name="strCaptn">Current Caption to be changed to component caption.</param>
    ''' <param name="StrName">Control id, whose caption has to be changed.</param>
    ''' <param name="ResValue">New caption for the control.</param> 
    ''' <returns>strCaptn</returns>
    ''' <remarks>This function is called when changing the sceen caption</remarks>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        ' Finds the first DETAIL/Table element whose PageCtlName equals StrName and overwrites the
        ' text of its first PageCtlCaption child, changing xmlDoc in place. The new caption is
        ' returned only when that write happened. When ResValue is Nothing or "" (VB treats them
        ' as equal here), no matching table exists, or the table has no caption node, the old
        ' caption comes back unchanged.
        Try
            Dim RecFoundFlag As Boolean
            Dim xmlNodeLst As System.Xml.XmlNodeList
            Dim xmlNdIter As System.Xml.XmlNode
            Dim strDetFilter As String
            RecFoundFlag = False

            If Not ResValue = Nothing Then
                strDetFilter = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNdIter = xmlDoc.SelectSingleNode(strDetFilter)
                If Not IsNothing(xmlNdIter) Then
                    xmlNodeLst = xmlNdIter.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeLst.Count > 0 Then
                        xmlNodeLst.Item(0).InnerText = ResValue
                        RecFoundFlag = True
                    End If
                End If
            End If
            If RecFoundFlag Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Parses evOMSessionValue as comma-separated key|value pairs into Session. For example,
    ''' "A|1,B|2" sets Session("A")="1" and Session("B")="2". Empty entries and entries with an
    ''' empty key are skipped. Fields after a second pipe are ignored, so "A|1|x" stores "1".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim OMSession() As String
            Dim SeperateSession() As String
            Dim i As Integer
            If FnRtnColValue("evOMSessionValue") <> "" Then
                OMSession = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To OMSession.Length - 1
                    If OMSession(i) <> "" Then
                        ReDim SeperateSession(2)
                        SeperateSession = FnSplit(OMSession(i), "|")
                        ' An entry without a pipe has no SeperateSession(1) and is skipped.
                        If SeperateSession(0) <> "" AndAlso SeperateSession.Length > 1 Then
                            Session(SeperateSession(0)) = SeperateSession(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper over the Visual Basic Split, which returns a one-element array holding "" when
    ''' Value is empty. Exceptions are rethrown unchanged.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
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
    ''' HdnDynTlBrChange holds a "#"-separated value whose first field is a toolbar action. On a
    ''' normal pass, a pending change whose action differs from ToolTxt is moved into ViewState
    ''' "DynTlBar" and the hidden field is cleared. On the error-message pass it is restored once
    ''' ToolTxt equals that action. For example, "M#..." is stashed while ToolTxt is "A" and
    ''' restored on an error pass with ToolTxt "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strArr() As String

            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    strArr = Split(HdnDynTlBrChange.Value, "#")
                    If strArr(0) <> ToolTxt.Value Then
                        Me.ViewState.Item("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If Me.ViewState.Item("DynTlBar") <> "" Then
                    strArr = Split(Me.ViewState.Item("DynTlBar"), "#")
                    If strArr(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState.Item("DynTlBar")
                        Me.ViewState.Item("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#Region "Response Process from PopUp"
    ''' <summary>
    ''' Splits the popup return string on StrSeperator. Field 3 fills TXTAcctID, so at least four
    ''' fields are needed for that. Field 2 selects the operation: "C" sets ToolTxt to "C" but runs
    ''' toolbar action "M", an empty field means "Z", and any other code runs that action. For
    ''' example, "a", "b", "C", "100" sets TXTAcctID to "100" and calls FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim sKeys() As String
            Dim icnt As Integer
            Dim i As Integer
            Dim StrOpr As String

            sKeys = Split(KeyWords, StrSeperator)
            icnt = sKeys.Length - 1

            For i = 3 To icnt
                Select Case i
                    Case 3
                        TXTAcctID.Text = sKeys(3).ToString
                End Select
            Next
            If sKeys.Length > 2 Then
                StrOpr = sKeys(2)
                Select Case StrOpr
                    Case "C"
                        ToolTxt.Value = sKeys(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = sKeys(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three fields ToolTxt becomes "Z" and no toolbar action is run.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Stores the first letter of the current operation in Session "ParentPgAction" so a child page
    ''' can read it back through FnRetSessionVar. ViewState "OprtnTagTemp" takes precedence over the
    ''' evOprtnTag column, and "G" is mapped to "N". For example, "GX" gives "N" and "MODIFY" gives
    ''' "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If Me.ViewState.Item("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState.Item("OprtnTagTemp"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(Me.ViewState.Item("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetSessionVar()
        Try
            ' Screens of type "V" always use "V" whatever the session holds. ToolTxt is set first
            ' so the evOprtnTag column and the dataset pushed by FnAssignToDataset carry the same
            ' action.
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


#Region "Functions for Database Access "
    '* Database Access Related
    Public Function FnSaveValues()
        ' Order matters: screen values are copied into dsFlds and evDateTime is stamped before
        ' serialising, so the XML sent to FnSetToDB is current. The override flag is passed as
        ' text. Response(1) is parsed back into ColnEntVar and dsFlds using StrDetXmlSchema, and
        ' Response(0) is returned to the caller.
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Response() As String
            Response = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(Response(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return Response(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnSaveValues but through FnFetchFrmDB, with the override flag passed as a
    ''' Boolean. The returned XML refills the same dsFlds that was sent.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Response() As String
            Response = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Response(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return Response(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This body is identical to FnRetValues, so what this fetch returns depends only on the values
    ''' already in ColnEntVar and dsFlds before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Response() As String
            Response = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Response(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return Response(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical to FnRetValues; the request differs only by the column values set before it is
    ''' called.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Response() As String
            Response = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Response(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return Response(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical to FnRetValues; the request differs only by the column values set before it is
    ''' called.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Response() As String
            Response = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Response(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return Response(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as the fetch methods but sent through FnDeleteFrmDB, with the reply again
    ''' parsed back into ColnEntVar and dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim Response() As String
            Response = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(Response(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Return Response(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Builds the "DETAIL" DataSet with three tables, each holding one row. Methods that read
    ''' dsFlds.Tables by name need this to have run first. Columns are added after the row, so every
    ''' field of that row starts as DBNull, and FnChkDBNull turns such values into "". The initial
    ''' TBLOMTASK row therefore has an empty CTLID and produces no script until a component reply
    ''' fills the table.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            'Creates the Dataset and add columns to be accessed from component. 
            Dim objRow As DataRow
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            'Section for defining the control fields dataTable 

            dsFlds.Tables.Add("TBLCONTROL") 'Table Name
            objRow = dsFlds.Tables("TBLCONTROL").NewRow() ' To create new Detail row
            dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            'Adding  columns to the dataset
            With dsFlds.Tables("TBLCONTROL").Columns
                ' Every column is typed as String, so dates and amounts travel as text and any
                ' parsing or formatting happens outside this DataSet.
                .Add("AcctID", Type.GetType("System.String"))
                .Add("NameSecurity", Type.GetType("System.String"))
                .Add("DateIssue", Type.GetType("System.String"))
                .Add("DatePurchase", Type.GetType("System.String"))
                .Add("DateMaturity", Type.GetType("System.String"))
                .Add("NoUnits", Type.GetType("System.String"))
                .Add("FaceValue", Type.GetType("System.String"))
                .Add("CostPrice", Type.GetType("System.String"))
                .Add("PurchasePrice", Type.GetType("System.String"))
                .Add("AmountInvestment", Type.GetType("System.String"))
                .Add("Investcat", Type.GetType("System.String"))
                .Add("PremiumAMT", Type.GetType("System.String"))
                .Add("BookValue", Type.GetType("System.String"))
                .Add("AccruedINT", Type.GetType("System.String"))
                .Add("CredAMT", Type.GetType("System.String"))
                .Add("AcctIntbal", Type.GetType("System.String"))
                .Add("Journalvoc", Type.GetType("System.String"))
                .Add("Interestmod", Type.GetType("System.String"))
            End With


            'Section for defining the Control Defination dataTable 
            dsFlds.Tables.Add("TBLCONTROLDEF") 'Table Name
            objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow() ' To create new Detail row
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            'Adding  columns to the dataset
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            'Task Group Related
            dsFlds.Tables.Add("TBLOMTASK") 'Table Name
            objRow = dsFlds.Tables("TBLOMTASK").NewRow() ' To create new Detail row
            dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)
            'Adding  columns to the dataset
            With dsFlds.Tables("TBLOMTASK").Columns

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
#Region " Web Form Designer Generated Code "
    'Declare the form controls 

#End Region

End Class
