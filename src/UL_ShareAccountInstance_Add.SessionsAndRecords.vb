#Region " Imports "

Imports System
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web.UI.HtmlControls
Imports System.Resources
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW

#End Region

Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

#Region "Constants"

#End Region

#Region "Controls"

#End Region

#Region "User Defined Functions"

#Region "Function FnRtnBlnValue"

    ''' <summary>
    ''' To Return the value of True and False of type boolean
    ''' </summary>
    ''' <param name="Ctrl">True or False</param>
    ''' <returns>Y or N</returns>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            ' Ctrl is late-bound, so any object with a Checked property works. Only a checked
            ' control gives "Y".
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

#Region "Function FnSetBlnValue"


    ''' <summary>
    ''' To Set  the value of True and False of type boolean
    ''' </summary>
    ''' <param name="Ctrl">True or False</param>
    ''' <param name="CtrlValue">Y or N </param>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact, case-sensitive "Y" checks the control. "y", "" or any other value
            ' clears it.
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

#Region "Function FnChkDBNull"
    ''' <summary>
    ''' To check the value is null 
    ''' </summary>
    ''' <param name="strValue"> Value to be checked for null</param>
    ''' <param name="StrType">Assigns the null value based on the Type</param>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and compared without case. Any type not listed leaves a
            ' DBNull value unreplaced.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' All CR and LF characters are removed and the result trimmed, so values fit on a
            ' single script line. For example "AB" & vbCrLf & " " becomes "AB". The result is a
            ' String even for numeric types, so a numeric DBNull comes back as "0".
            strValue = Replace(strValue, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10), "")
            strValue = Replace(strValue, Global.Microsoft.VisualBasic.ChrW(13), "")
            strValue = Replace(strValue, Global.Microsoft.VisualBasic.ChrW(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function FnVerifyChildPage"
    ''' <summary>
    ''' To verify the page is child or not
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD value means not a child page. A value other than YES or NO leaves
            ' IsChildPage unchanged.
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

#Region "Function FnGetItAction"
    ''' <summary>
    ''' Returns the toolbar command from parent page
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session entries must exist under this page-stack prefix. The operation tag is
            ' set first so it is already in place when ProcRetKeyFldValFrmSes starts the toolbar
            ' action.
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function FnOMTaskGroupsProp"

    '*****
    '*    PRIVATE FUNCTION FnOMTaskGroupsProp: SET VALUES TO THE FIELDS BASED ON GROUP 
    '*         THE GROUP PROPERTY VALUES ARE TAKEN FROM OWNER OM CLASS AND CRITERIA IS EXPRESSION
    '*         WHERE EXPRESSION IS BOOLEAN(TRUE/FALSE) VALUE.
    '*    RETURN VALUES: STRING
    '*    ACCEPTS: (1) DATASET 
    '*    ACCESS: PRIVATE 
    '*    PREREQ: -  COLOR FLDS DECLARATION
    '****
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            ' With no rows RowCnt is -1 and the loop never runs. The result stays Nothing, which
            ' VB compares equal to "", so FnGetOMTaskGroup registers no script.
            Dim RowCnt As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim intCnt As Integer
            Dim StrClearCtl, StrCtlID, StrEnable, StrFocusCtl, StrReadOnly, StrRowHide, StrVisible As String
            For intCnt = 0 To RowCnt
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                    StrCtlID = ""
                    StrCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFocusCtl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCtlID <> "" Then
                        ' Rows with an empty CTLID are skipped. Each other row adds one
                        ' FnTaskGroupsProp call, and the calls are separated by line breaks. The
                        ' values go inside single quotes, so they must not contain one.
                        FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & StrCtlID & "','" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtl & "')" & vbCrLf
                        ' Each row that names a focus control overwrites the last one, so the last
                        ' such row decides the focus.
                        If StrFocusCtl <> "" Then
                            ViewState("FocusToCtrl") = StrFocusCtl
                            SetFocus(StrFocusCtl)
                        End If
                    End If
                End With
            Next
            Return FnOMTaskGroupsProp
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function FnGetOMTaskGroup"

    '*****
    '*    PRIVATE FUNCTION FnGetOMTaskGroup: CALLS FnOMTaskGroupsProp FUNCTION TO SET VALUES TO THE FIELDS BASED ON GROUP 
    '*         THE GROUP PROPERTY VALUES ARE TAKEN FROM OWNER OM CLASS AND CRITERIA IS EXPRESSION
    '*         WHERE EXPRESSION IS BOOLEAN(TRUE/FALSE) VALUE.
    '*    RETURN VALUES: -
    '*    ACCEPTS: (1) DATASET 
    '*    ACCESS: PRIVATE 
    '*    PREREQ: -  COLOR FLDS DECLARATION
    '****
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrTaskScript As String = FnOMTaskGroupsProp(dsFlds)
            If StrTaskScript <> "" Then
                ' Both branches store the script for later postbacks. The flag tells
                ' ProcRegStartOMTask whether "OMTask" was already registered on this page.
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrTaskScript
                    ProcRegStartOMTask(StrTaskScript, False)
                Else
                    ViewState("OMTaskGroup") = StrTaskScript
                    ProcRegStartOMTask(StrTaskScript, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function FnAsgnCaptn"

    '*****
    '*    PRIVATE FUNCTION FnAsgnCaptn: ASSIGN CAPTION AT RUN TIME FROM OM/RESOURCE FILE FOR CONTROL LABELS
    '*    RETURN VALUES: STRING
    '*    ACCEPTS: (1) XML DOC OBJECT
    '*             (2) STRING (CAPTION) VAR
    '*             (3) STRING (LABEL NAME) VAR
    '*             (4) STRING (RESOURCE_DATA STRING) VAR
    '*    ACCESS: PRIVATE 
    '*    PREREQ: -
    '****
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnFound As Boolean
        Dim xmlCaptnNodes As XmlNodeList
        Dim xmlCtlNode As XmlNode
        Try
            blnFound = False
            Dim StrXPath As String
            ' For strings Nothing equals "", so an empty resource value also keeps the given
            ' caption.
            If ResValue <> Nothing Then
                ' StrName is placed inside single quotes in the XPath, so it must not contain a
                ' single quote. Only the first PageCtlCaption under the matching row is changed,
                ' and xmlDoc is changed in place.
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
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnAssgnSessValFrmOM"

    '*****
    '*    PRIVATE FUNCTION FnAssgnSessValFrmOM: ASSIGN SESSION VALUES FROM OM EVENTS
    '*    RETURN VALUES: -
    '*    ACCEPTS: -
    '*    ACCESS: PRIVATE
    '*    PREREQ: -
    '****
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim intCnt, intUpper As Integer
            Dim StrSessVals(), StrSessPair() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrSessVals = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intUpper = StrSessVals.Length - 1
                For intCnt = 0 To intUpper
                    If StrSessVals(intCnt) <> "" Then
                        ReDim StrSessPair(2)
                        StrSessPair = FnSplit(StrSessVals(intCnt), "|")
                        ' Each entry has the form name|value. For example "A|1,B|2" sets
                        ' Session("A") to "1" and Session("B") to "2". Empty entries, such as one
                        ' left by a trailing comma, and entries without a "|" are skipped.
                        If StrSessPair(0) <> "" AndAlso StrSessPair.Length > 1 Then Session(StrSessPair(0)) = StrSessPair(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function Fnsplit"

    '*****
    '*    PRIVATE FUNCTION FnSplit: SPLITS THE STRING BASED ON STRING SEPARATOR
    '*    RETURN VALUES: -
    '*    ACCEPTS: -
    '*    ACCESS: PRIVATE
    '*    PREREQ: -
    '****
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' Split of an empty string gives one empty element, not an empty array.
            Dim StrParts() As String = Split(Value, Splitter)
            Return StrParts
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnCtlSpecTasks"
    '****
    '*   PRIVATE FUNCTION FnCtlSpecTasks: FILL ALL COMBO BOX CONTROLS ON THE PAGE
    '****
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                ' Only the account currency combo is filled, with list purpose "CY". Other control
                ' IDs do nothing.
                Case "CBOAcctCyID"
                    FnFillcombo(CBOAcctCyID, "CY")
            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function FnRecModifyStatus"

    '*****
    '*    PRIVATE FUNCTION FnRecModifyStatus: 
    '*    RETURN VALUES: -
    '*    ACCEPTS: (1) BOOLEAN (OPTIONAL)
    '*    ACCESS: PRIVATE
    '*    PREREQ: -
    '****
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrDynTlBr(), StrDynTlBrVS() As String
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrDynTlBr = Split(HdnDynTlBrChange.Value, "#")
                    ' The hidden value's part before "#" is the action it was built for. If that
                    ' differs from the current action, it is moved into ViewState and cleared so
                    ' the page does not apply it now.
                    If StrDynTlBr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrDynTlBrVS = Split(ViewState("DynTlBar"), "#")
                    ' On the error-message path, a stashed value is put back only when it was
                    ' stored for the action now in ToolTxt. It is then removed from ViewState.
                    If StrDynTlBrVS(0) = ToolTxt.Value Then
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

#Region "Function FnFillCombo"
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsCombo As DataSet
            Dim index As Integer
            Dim DelCount As Integer
            Dim strDef As String = "<Select>"
            Dim strValue As String = ""

            ' The request is stamped with the current date in Global_asax.DateFormat, two spaces,
            ' then the time of day.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsCombo = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is read before Clear, which would discard it, so it can be
            ' reselected after the refill.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strDef = ctrlName.SelectedItem.Text
                strValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()

            ' The blank "<Select>" item with value "" is always first, whatever the list returns.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsCombo.Tables.Count > 0 Then
                With dsCombo.Tables(0)
                    If .Rows.Count > 0 Then
                        For DelCount = 0 To (.Rows.Count - 1)
                            ' With one column, column 0 is both text and value. Otherwise column 0
                            ' is the text and column 1 the value.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(DelCount).Item(0), .Rows(DelCount).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(DelCount).Item(0), .Rows(DelCount).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The earlier selection is restored when it is a value in the refilled list or empty,
            ' which matches the "<Select>" item added above. Otherwise FindByValue returns Nothing
            ' and nothing is selected again.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function ProcRetKeyFldValFrmSes"

    '*****
    '*    PUBLIC FUNCTION ProcRetKeyFldValFrmSes: RETURN KEY FIELD VALUES FROM SESSION
    '*    RETURN VALUES: -
    '*    ACCEPTS: - KEY WORDS (KeyWords is complete session variable name)
    '*    ACCESS: PUBLIC
    '*    PREREQ: -
    '****
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim intCnt, intUpper As Integer
        Dim StrKeyVals() As String
        Try
            StrKeyVals = Split(KeyWords, StrSeperator)
            intUpper = StrKeyVals.Length - 1
            ' Positions 0 to 1 are not read and position 2 is the action code. Positions 3 and 4
            ' fill branch and customer ID, and any later positions are ignored.
            For intCnt = 3 To intUpper
                Select Case intCnt
                    Case 3
                        TXTBrID.Text = StrKeyVals(3).ToString
                    Case 4
                        TXTCusID.Text = StrKeyVals(4).ToString
                End Select
            Next
            If StrKeyVals.Length > 2 Then
                ' Action "C" keeps "C" in ToolTxt but runs toolbar action "M". An empty action
                ' becomes "Z" for both.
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
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnAsignSesVar"

    '*****
    '*    PUBLIC FUNCTION FnAsgnSessionVar:ASSIGN VALUES TO SESSION VARIABLE FROM PAGE
    '*    RETURN VALUES: -
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnAsgnSessionVar()
        Try
            ' A value in OprtnTagTemp takes precedence over evOprtnTag. Only the first character
            ' is passed on, and "G" is passed as "N".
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

#Region "Function FnRetDetlFrmSessionVar"

    '*****
    '*    PUBLIC FUNCTION FnRetSessionVar:RETURN VALUES TO PAGE FROM SESSION VARIABLE 
    '*    RETURN VALUES: - 
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnRetSessionVar()
        Try
            TXTBrID.Text = Session("BrID")
            TXTCusID.Text = Session("CusID")
            ToolTxt.Value = Session("ParentPgAction")
            ' The operation tag is set before FnAssignToDataset so the dataset carries the action
            ' read from session.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            Dim StrKeyVal As String
            Dim StrUnAuthId() As String
            Dim StrMenuId As String
            Select Case ToolTxt.Value
                Case "G"
                    ' "H" shows the non-key fields without clearing key or non-key values.
                    FnGHUToolBarAction("G", False)
                Case "H"
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    ReDim StrUnAuthId(2)
                    ' This reads page-stack level 1, while FnGetItAction reads level 2.
                    StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    StrKeyVal = TXTBrID.Text & "|" & TXTCusID.Text
                    ' When element 0 is "-1", element 1 becomes the key ID. Any other result
                    ' stores "-1" and marks the page as coming from postback.
                    StrUnAuthId = CType(FnGetUnAuthorizedId(StrMenuId, StrKeyVal), String())
                    If StrUnAuthId(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrUnAuthId(1)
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

#End Region

#Region "Function FnSaveValues"

    '*****
    '*    PUBLIC FUNCTION FnSaveValues:SAVE DATA TO FRONTEND AND BACKEND AND RETURN THE ERR MSG.
    '*    RETURN VALUES: ERROR MESSAGE
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnSaveValues()
        Try
            ' Page values must be in the dataset before it is serialised into the request.
            FnAssignToDataset()
            Dim StrRtnVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Element 0 is the message returned to the caller. Element 1 is XML read back into
            ' ColnEntVar and dsFlds before FnExecuteTask runs.
            StrRtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnRetValues"

    '*****
    '*    PUBLIC FUNCTION FnRetValues:RETRIEVE DATA FROM BACKEND AND RETURN THE ERR MSG.
    '*    RETURN VALUES: ERROR MESSAGE
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim StrRtnVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnGetUnauthorised"

    '*****
    '*    PUBLIC FUNCTION FnGetUnauthorised:READ THE UNAUTHORISED DATA AND DISPLAY THE DATA
    '*    RETURN VALUES: -
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim StrRtnVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The unauthorised, history, draft and retrieve functions build the same request and
            ' make the same call. Which view is read depends on values already in ColnEntVar, such
            ' as evOprtnTag.
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnGetHistoryValues"

    '*****
    '*    PUBLIC FUNCTION FnGetHistoryValues:READ THE HISTORY DATA AND DISPLAY THE RELEVANT VALUES
    '*    RETURN VALUES: -
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim StrRtnVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnGetDraftValues"

    '*****
    '*    PUBLIC FUNCTION FnGetDraftValues:READ THE DRAFT DATA AND DISPLAY THE RELEVANT VALUES
    '*    RETURN VALUES: -
    '*    ACCEPTS: -
    '*    ACCESS: -
    '*    PREREQ: -
    '****
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim StrRtnVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function FnDelValues"

    '*****
    '*    FUNCTION PUBLIC FnDeleteValues: DELETE THE RECORD FROM DATABASE
    '*    RETURN: STRING
    '*    ACCEPTS: NOTHING
    '*    ACCESS: PUBLIC
    '*    PREREQ: -
    '****
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim StrRtnVal() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This follows the same order as FnSaveValues, with only the business-layer call
            ' changed.
            StrRtnVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

End Class
