' Moves this page's key fields and toolbar action between session, view state and controls, fills
' dropdowns from list-item requests, turns task group rows into client script, and sends the
' entity dataset to the data layer to save, fetch or delete. On load, FnGetItAction reads session
' entries prefixed with the screen id, sets the operation tag, and passes the stored key string to
' ProcRetKeyFldValFrmSes. That method fills TXTBrID and TXTCusID and runs the toolbar action.
' FnAsgnSessionVar writes ParentPgAction to the session, and FnRetSessionVar reads it back
' together with BrID and CusID. Each data call runs the same steps: FnAssignToDataset, an
' evDateTime stamp, an XML request built from ColnEntVar and dsFlds, a reply parsed back into
' them, and then FnExecuteTask(False).
Imports System.Web
Imports System.Web.Services

Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.UI.HtmlControls

Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.XPath

Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient

Imports System.Web.Security

Imports System.Data.OleDb
Imports System.DateTime
Imports System.String
Imports System.Convert
Imports System.Array

Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page


#Region " Global Declarations "

    '***Variable Declarations Start

#End Region

    ''' <summary>
    ''' Ctrl is untyped, so Checked is resolved late at run time. A checked control gives "Y" and an
    ''' unchecked one gives "N". A control with no Checked member throws, and the error is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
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
    ''' <summary>
    ''' Reverse of FnRtnBlnValue: only "Y" checks the control. Any other value, including an empty
    ''' string, clears it.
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
    'Checking DB Varible Data Types Before Fetching The Value From Database Start
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Strings.Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                    'Added Int Data Type For Handling Purpose End
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            'Replaces "\r, \n, \r\n" Characters With Space
            'So That The Textbox Content Won't Get Displaced During The Editing Process
            strValue = Strings.Replace(strValue, vbCrLf, " ")
            ' vbCrLf pairs are replaced before lone vbCr and vbLf. This way a CR/LF pair turns
            ' into one space rather than two.
            strValue = Strings.Replace(strValue, vbCr, " ")
            strValue = Strings.Replace(strValue, vbLf, " ")
            Return Strings.Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    'Checking DB Varible Data Types Before Fetching The Value From Database End


    Private Function FnVerifyChildPage()
        ' A missing CHILD value makes the page not a child. "YES" and "NO" set the flag
        ' explicitly. Any other value leaves IsChildPage unchanged. In every case the result is
        ' copied to view state.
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
        Catch
            Throw
        End Try
    End Function

    'Function to Retreive the Action to be Performed on load of the page.
    'The corresponding Key Field Values will be Read from the Session
    'And the Appropriate Task will be Carried out on Load of the Page for
    'Values to be Displayed and Carried for Add and Modify Operations
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Session keys are prefixed with the screen id taken from part 2 of the hidden
            ' query value. Both the action key and the "CALLED" key must be set before anything
            ' runs.
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    ' The operation tag is set from the session action before
                    ' ProcRetKeyFldValFrmSes fills the key fields and runs the toolbar action.
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    'Calling function to retreive the key fields from the session
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Function FnOMTaskGroupsProp on Page load event to set the on page load object
    ''' properties to Controls that are set in OM in the Collection variable in the
    ''' Dataset from the XML Response
    ''' </summary>
    ''' <param name="dsFlds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Builds one FnTaskGroupsProp script line for each TBLOMTASK row that has a non-empty
        ' CTLID. The flag values are lower-cased, and the control id keeps its case.
        Try
            Dim strScript As String

            For RCnt As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(RCnt)
                    Dim sCtlID As String = ""

                    sCtlID = Strings.Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    Dim sEnable As String = LCase(Strings.Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    Dim sVisible As String = LCase(Strings.Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    Dim sReadOnly As String = LCase(Strings.Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    Dim sRowHide As String = LCase(Strings.Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    Dim sClearCtl As String = LCase(Strings.Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    Dim sFocusToCtrl As String = Strings.Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))


                    If sCtlID <> "" Then
                        ' For example, a row with CTLID "TXTCusID", ENABLE "N" and VISIBLE "Y"
                        ' produces FnTaskGroupsProp('TXTCusID','n','y','','','').
                        strScript = strScript & "FnTaskGroupsProp('" & sCtlID & "','" & sEnable & "','" & sVisible & "','" & sReadOnly & "','" & sRowHide & "','" & sClearCtl & "')" & vbCrLf
                        If sFocusToCtrl <> "" Then
                            ' Every row with a focus target overwrites the stored value and calls
                            ' SetFocus again, so the last such row decides where focus goes.
                            ViewState("FocusToCtrl") = sFocusToCtrl
                            SetFocus(sFocusToCtrl)
                        End If
                    End If
                End With
            Next
            ' With no rows, or no row with a CTLID, strScript stays Nothing. The caller's
            ' comparison with "" treats Nothing as empty, so no script is registered.
            Return strScript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fn to Call Proc to Set the Page objects based on the Properties set at OM back office.
    ''' </summary>
    ''' <param name="dsFlds"></param>
    ''' <remarks></remarks>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim strScript As String = FnOMTaskGroupsProp(dsFlds)

            ' The script is kept in view state in both branches. The second argument to
            ' ProcRegStartOMTask only tells whether an "OMTask" startup script was already
            ' registered.
            If strScript <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strScript
                    ProcRegStartOMTask(strScript, False)
                Else
                    ViewState("OMTaskGroup") = strScript
                    ProcRegStartOMTask(strScript, True)

                End If
            End If
        Catch
            Throw

        End Try
    End Function

    ''' <summary>
    ''' When ResValue is non-empty, finds the DETAIL/Table row whose PageCtlName equals StrName and
    ''' overwrites its first PageCtlCaption in xmlDoc in place. Only then is ResValue returned. An
    ''' empty or Nothing ResValue, or no matching row, returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnVal As Boolean = False
            If ResValue <> vbNullString Then
                Dim strXPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim xmlNode As XmlNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlNode) Then
                    Dim xmlNdList As XmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnVal = True
                    End If
                End If
            End If
            If blnVal = True Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Try
            Dim StrOMSessValsCln As String
            Dim StrOMSessCol() As String
            ' evOMSessionValue holds comma-separated name|value pairs. For example,
            ' "BrID|001,CusID|42" sets Session("BrID") to "001" and Session("CusID") to "42".
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrOMSessValsCln = FnRtnColValue("evOMSessionValue")
                StrOMSessCol = FnSplit(StrOMSessValsCln, ",")
                For introw As Integer = 0 To StrOMSessCol.Length - 1
                    If StrOMSessCol(introw) <> "" Then
                        Dim strOmColVal(2) As String
                        ' The fixed-size declaration is replaced by the split result. An entry
                        ' with no "|" therefore has length 1 and is skipped by the check below.
                        ' Any parts after the second are ignored.
                        strOmColVal = FnSplit(StrOMSessCol(introw), "|")
                        If strOmColVal(0) <> "" AndAlso strOmColVal.Length > 1 Then
                            Session(strOmColVal(0)) = strOmColVal(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrArr() As String
            StrArr = Strings.Split(Value, Splitter)
            Return StrArr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only these two control ids trigger a refill, each with its own list purpose code. Any other
    ''' id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOTypes"
                    FnFillcombo(CBOTypes, "ALT")
                Case "CBOAssetType"
                    FnFillcombo(CBOAssetType, "AstLiab")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first "#" segment of the pending toolbar change names the action it belongs to. On a
    ''' normal call, a change recorded for a different action than ToolTxt is moved into view state,
    ''' and the hidden field is cleared. On an error-message call, it is put back once ToolTxt
    ''' matches again. For example, hidden "M#x" with ToolTxt "A" is parked; later, with ToolTxt "M"
    ''' and IsFrmErrMsg, "M#x" is restored.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim StrTlBrPgChgArray() As String
                    StrTlBrPgChgArray = Strings.Split(HdnDynTlBrChange.Value, "#")
                    If StrTlBrPgChgArray(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrTlBrPgChgArray() As String
                    StrTlBrPgChgArray = Strings.Split(ViewState("DynTlBar"), "#")
                    If StrTlBrPgChgArray(0) = ToolTxt.Value Then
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
    ''' Refills a dropdown from the list-item service by purpose code. It keeps the user's current
    ''' choice where the new list still contains it.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try

            Dim strListText As String = "<Select>"
            Dim strListValue As String = ""
            Dim dsListTypes As DataSet

            Dim ColCnt As Integer
            Dim RowCnt As Integer
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The list request is built from the same serialized entity used for saves and
            ' fetches, after the fresh evDateTime stamp set just above. The reply is converted to
            ' a DataSet, and only its first table is used.
            dsListTypes = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If Not IsNothing(ctrlName.SelectedItem) Then
                strListText = ctrlName.SelectedItem.Text
                strListValue = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsListTypes.Tables.Count > 0 Then
                With dsListTypes.Tables(0)
                    If .Rows.Count > 0 Then
                        For RowCnt = 0 To .Rows.Count - 1
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value. A single column serves as both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(RowCnt).Item(0), .Rows(RowCnt).Item(1)))

                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(RowCnt).Item(0), .Rows(RowCnt).Item(0)))

                            End If

                        Next
                    End If
                End With
            End If

            ' The empty value always matches the "<Select>" entry added above, so a first fill,
            ' with nothing selected yet, lands on the placeholder. Otherwise the earlier choice is
            ' selected again in the refreshed list when it is still present.
            Dim selItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strListValue, "String"))
            If Not IsNothing(selItem) Then selItem.Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' KeyWords is split on StrSeperator. Part 2 is the action, part 3 goes to TXTBrID and part 4
    ''' to TXTCusID. Parts beyond 4 are ignored, and a shorter string leaves the textboxes
    ''' untouched. For example, "a", "b", "C", "01", "77" sets TXTBrID "01" and TXTCusID "77", keeps
    ''' ToolTxt "C", and runs the "M" action.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim ar() As String
            Dim idx As Integer
            Dim i As Integer
            ar = Strings.Split(KeyWords, StrSeperator)
            For idx = 3 To ar.Length - 1
                Select Case idx
                    Case 3
                        TXTBrID.Text = ar(3).ToString
                    Case 4
                        TXTCusID.Text = ar(4).ToString

                End Select

            Next
            ' With fewer than three parts, ToolTxt becomes "Z" but no toolbar action runs. This
            ' differs from the empty-action case, which does call FnToolbarActions("Z", True).
            If ar.Length > 2 Then
                Select Case ar(2)
                    Case "C"
                        ToolTxt.Value = ar(2) 'Copy 
                        FnToolbarActions("M", True) 'M--Modify
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ar(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The saved OprtnTagTemp is preferred over the current evOprtnTag. Only the first character is
    ''' stored, and "G" is replaced by "N". For example, "GX" stores "N" and "MA" stores "M". An
    ''' empty OprtnTagTemp compares equal to Nothing, so it falls through to evOprtnTag.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            'if session is new then disabling the next and previous button in the child based on opr tag value'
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
    ''' Restores the key fields and the action from the session, sets the operation tag and calls
    ''' FnAssignToDataset, then branches on the action. "G" goes through FnGHUToolBarAction. "H"
    ''' keeps both key and non-key fields, shows the non-key fields and enables the buttons without
    ''' running FnToolbarActions.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            Dim StrEvent As String
            Dim strKeyFields As String
            Dim strArrUnAuth() As String
            Dim strMenuId As String
            TXTBrID.Text = Session("BrID")
            TXTCusID.Text = Session("CusID")

            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            StrEvent = ToolTxt.Value

            Select Case StrEvent

                Case "G"

                    FnGHUToolBarAction("G", False)

                Case "H"

                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"

                    '' Added to Redirect to UnAuth page if already Record is Modified        
                    ReDim strArrUnAuth(2)
                    strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    ' The unauthorised-record lookup is keyed by menu id and by both key fields
                    ' joined as "BrID|CusID".
                    strKeyFields = TXTBrID.Text & "|" & TXTCusID.Text
                    strArrUnAuth = FnGetUnAuthorizedId(strMenuId, strKeyFields)
                    ' A first element of "-1" means element 1 is kept as the HDU primary key. Any
                    ' other result stores "-1" instead and flags the page as coming from a
                    ' postback. The toolbar action runs in both cases.
                    If strArrUnAuth(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = strArrUnAuth(1)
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
    ''' <summary>
    ''' The reply's element 1 is parsed back into ColnEntVar and dsFlds before FnExecuteTask runs,
    ''' so that task sees the saved state. Element 0 is returned to the caller.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim strArrOutput() As String
            strArrOutput = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteTask(False)
            Return strArrOutput(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but it goes through FnFetchFrmDB and returns element 0 of the
    ''' fetch reply.
    ''' </summary>
    Public Function FnRetValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArrInputs() As String

            StrArrInputs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrInputs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteTask(False)
            Return StrArrInputs(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues step for step. What comes back therefore depends only on the
    ''' operation tag and dataset values set before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArrInputs() As String

            StrArrInputs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrInputs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteTask(False)
            Return StrArrInputs(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Also identical to FnRetValues. It is the prior setting of the operation tag, not this
    ''' method, that selects history data.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArrInputs() As String

            StrArrInputs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrInputs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteTask(False)
            Return StrArrInputs(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Also identical to FnRetValues. The caller must set the operation tag beforehand for a draft
    ''' fetch.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArrInputs() As String

            StrArrInputs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrInputs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteTask(False)
            Return StrArrInputs(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but it goes through FnDeleteFrmDB. The returned reply data
    ''' still refreshes dsFlds before FnExecuteTask runs.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim strArrOutput() As String
            strArrOutput = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteTask(False)
            Return strArrOutput(0)
        Catch
            Throw
        End Try
    End Function
End Class
