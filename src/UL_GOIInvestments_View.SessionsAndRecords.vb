Imports CYVOLIX.BS.ExceptionManagement.clsExceptionManager
Imports WELNONO.WELNONOFRW.FRW.frwMain
Imports WELNONO.WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.WELNONOFRW.FRW.TTWebHttpRequest
Imports WELNONO.WELNONOFRW
Imports CYVOLIX.BS.Resources
Imports WELNONO.OM_CustInfo

Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

#Region "        FORM LEVEL VARIABLE DECLARATION         "

    'Seperator to be used for updating the key fields values in addition to the function 

    'If the page is a child page, in scenario where Parent page is called with
    'different modes, then also this entire page load is called, but, for mode second time.
    'If in parent the action is Q, and than you decide to click add / edit button if this flag is false
    'Parent page will give you warning message saying you have selected Q, but you can not insert or edit whereas this is wrong.
#End Region

    'function declaration to set the key values in the session variables
    'this function is called on page load
    Private Function FnInitScrSessions()
        Try


            ' The earlier hidden value is kept before the field is rebuilt below, so any part
            ' missing from the query string can still be read back from it by position.
            Dim strPrevQryStr As String
            strPrevQryStr = HdnPageQryStrVal.Value


            'Query string has Screen Id
            If Request.QueryString("MID") <> "" Then
                ' The hidden field holds four parts in a fixed order, MID|SCR|MPT|ACR, and is read
                ' back by position 1 to 4. A query string value wins over the previous one. For
                ' example, MID=A1, SCR=S1, MPT=P1 and ACR=D1 give "A1|S1|P1|D1".
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
                'Else get the previously stored value
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevQryStr, 1) & "|"
            End If

            'Query string has screen name
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPrevQryStr, 2) & "|"
            End If

            'Query string has Field Prompt
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPrevQryStr, 3) & "|"
            End If

            'Query string has accounting start date(This is for Account Balances Projection Screen)
            If Request.QueryString("ACR") <> "" Then
                ' The fourth part has no trailing pipe, so the value always has exactly three
                ' separators.
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPrevQryStr, 4)
            End If

            'Accounting start date is preserved in the tag field
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                ' The tag is only overwritten when the fourth part is non-empty; otherwise it
                ' keeps whatever it held before.
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    'This function returns value of Y or N for a checkbox depending upon whether it is checked or not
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

    'This function sets the checkbox to checked or not depending on the database valuse of Y or N
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)

        Try
            ' Only an exact "Y" checks the box; "y", "" or any other value clears it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If

        Catch
            Throw

        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        'this function is used to check the DB null value and assign the space if value is null and return the same
        'String parameter passing from each IT
        Try
            ' The type name is matched trimmed and case-insensitively. DBNull becomes "" for
            ' String and 0 for the listed numeric types, so a null Int32 returns "0".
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
            ' All line-break forms are stripped so that values fit on one line; FnOMTaskGroupsProp
            ' builds one script call per line from these values. For example, " ab" & vbCrLf & "c
            ' " returns "abc".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)

        Catch
            Throw

        End Try
    End Function

    'We can only have at max one Hash(#) in a Table, and this hash should be placed as last field in the table
    'This function checks in DB structure if a hash has been placed for maintaining a child at table level
    'If one of the tables have a Hash(#), then we set the IsChildPage to True so that a Child Page is invoked
    'whenever this page is called in List mode
    Private Function FnVerifyChildPage()
        Try
            'This is to check in Query String whether it is a Data entry Page or a Child Page.
            If Request.QueryString("CHILD") Is Nothing Then
                ' The match is case-sensitive. A CHILD value other than YES or NO leaves
                ' IsChildPage as it was.
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False

            End If


            ' This is kept in ViewState so that later postbacks see the same child-page setting.
            ViewState("IsChildPage") = IsChildPage

        Catch
            Throw
        End Try
    End Function


    Private Function FnGetItAction()
        Try
            Dim strScrId As String
            ' Session keys are prefixed with the screen name (part 2), so screens do not share
            ' these entries. Both the parent action and CALLED must be present before anything
            ' runs.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(strScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrTaskProp As String
            Dim RowCnt As Integer
            Dim CtlEnable As String
            Dim CtlVisible As String
            Dim CtlReadOnly As String
            Dim RowHide As String
            Dim strCtlName As String
            Dim ClearCtl As String
            Dim strFocusToCtrl As String


            ' Each row with a non-empty CTLID becomes one script line. The blank row that
            ' FnInitDataset adds always has no CTLID and is skipped. Every value except the
            ' control name and the focus target is lower-cased.
            For RowCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(RowCnt)
                    strCtlName = ""
                    strCtlName = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    CtlEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    CtlVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    CtlReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    RowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    ClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    strFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If strCtlName <> "" Then
                        ' StrTaskProp starts as Nothing, so when no row qualifies the function
                        ' returns Nothing. The caller's <> "" test treats that as empty.
                        StrTaskProp = StrTaskProp & "FnTaskGroupsProp('" & strCtlName & "','" & CtlEnable & "','" & CtlVisible & "','" & CtlReadOnly & "','" & RowHide & "','" & ClearCtl & "')" & vbCrLf
                        If strFocusToCtrl <> "" Then
                            ' Only rows that carry a CTLID set the focus target, and the last such
                            ' row wins.
                            ViewState("FocusToCtrl") = strFocusToCtrl
                        End If
                    End If
                End With
            Next
            Return StrTaskProp
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strTskGrp As String
            strTskGrp = FnOMTaskGroupsProp(dsFlds)
            If strTskGrp <> "" Then
                ' The second argument to ProcRegStartOMTask depends on whether a startup script
                ' keyed "OMTask" is already registered on this request.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strTskGrp
                    ProcRegStartOMTask(strTskGrp, False)
                Else
                    ViewState("OMTaskGroup") = strTskGrp
                    ProcRegStartOMTask(strTskGrp, True)
                End If
                ' ViewState carries across postbacks, so a focus target stored earlier stays in
                ' effect until a later row replaces it.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnFlag As Boolean
            Dim XmlLstTags As System.Xml.XmlNodeList
            Dim xmlnode As System.Xml.XmlNode
            blnFlag = False

            ' An empty ResValue equals Nothing for a String in VB, so an empty resource keeps the
            ' existing caption.
            If ResValue <> Nothing Then
                Dim StrApath As String
                ' This finds the Table row whose PageCtlName equals StrName. Only the first
                ' PageCtlCaption in that row is changed. ResValue is returned only when a caption
                ' was actually replaced; otherwise strCaptn comes back.
                StrApath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlnode = xmlDoc.SelectSingleNode(StrApath)

                If Not IsNothing(xmlnode) Then
                    XmlLstTags = xmlnode.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlLstTags.Count > 0 Then
                        XmlLstTags.Item(0).InnerText = ResValue
                        blnFlag = True
                    End If
                End If
            End If

            If blnFlag = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()

        Try
            Dim intSessVar As Integer
            Dim SessArr() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' The expected format is "key|value,key|value". For example, "A|1,B|2" sets
                ' Session("A")="1" and Session("B")="2". Empty entries and entries with an empty
                ' key are skipped.
                SessArr = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intSessVar = 0 To SessArr.Length - 1
                    If SessArr(intSessVar) <> "" Then
                        Dim splSessArr(2) As String
                        splSessArr = FnSplit(SessArr(intSessVar), "|")
                        If splSessArr(0) <> "" AndAlso splSessArr.Length > 1 Then
                            ' Only the text between the first and second pipe is stored, so
                            ' "K|a|b" sets Session("K") to "a".
                            Session(splSessArr(0)) = splSessArr(1)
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
            Dim strVal() As String
            strVal = Split(Value, Splitter)
            Return strVal
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Dim StrCtrlId As String
            StrCtrlId = CtlID
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strArr() As String
            Dim strErrArr() As String

            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    strArr = Split(HdnDynTlBrChange.Value, "#")
                    ' The part before the first "#" is a toolbar action. A change for a different
                    ' action than the current one is moved into ViewState and the hidden field is
                    ' cleared. For example, "E#x" while ToolTxt is "A" is moved.
                    If strArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    strErrArr = Split(ViewState("DynTlBar"), "#")
                    ' On the error path the value moved earlier is restored only when its action
                    ' equals the current one, and ViewState is then emptied so it is restored
                    ' once.
                    If strErrArr(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function


#Region "New Session Var Handling Procedures"

    ''' <summary>
    ''' This Procedure will take care of the situation when Parent page is invoiked with some pre-defined key field values.
    ''' </summary>
    ''' <param name="KeyWords">It accepts the current screen pre-defined key field values.</param>
    ''' <remarks>This procedure will always be called from the Page_Load procedure.</remarks>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)

        Try
            Dim idx As Integer
            Dim arrPrev() As String = Split(KeyWords, StrSeperator)
            For idx = 3 To arrPrev.Length - 1
            Next idx

            'If it is child Window then set the key value fields from the session and execute the task.
            'Check whether it has been called from parent page, if yes then set the SFD
            If arrPrev.Length > 2 Then
                ' The third part of the key string is the action. "C" is shown as C but runs
                ' toolbar action "M"; an empty action becomes "Z".
                Select Case arrPrev(2)
                    Case "C"
                        ToolTxt.Value = arrPrev(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrPrev(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select

            Else
                ' With fewer than two separators, ToolTxt is set to "Z" but no toolbar action runs.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Asign Session Value to Field   08-02-2007"

    Public Function FnAsgnSessionVar()
        Try
            'Store session var value to tool text value
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' A temporary operation tag in ViewState takes precedence over the evOprtnTag
                ' column. A tag starting with "G" is passed to the parent as "N"; any other tag
                ' passes its first character.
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


    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" forces view mode whatever the parent page action was. The operation
            ' tag is updated before FnAssignToDataset so the dataset carries the same action.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)

            'Fn Function is called to assign control values to the dataset. 
            FnAssignToDataset()

        Catch
            Throw

        End Try

    End Function

#Region "Subroutine to create the dataset to store the values of header, tab & detail controls"

    Public Function FnInitDataset()

        'The Dataset created has got three tables:
        'TBLCONTROL, TBLCONTROLDEF, TBLOMTASK
        'TBLCONTROL is the table that contains the dataset of field values received in the XML string
        'TBLCONTROLDEF is the storage table of field definitions fetched from the database
        'TBLOMTASK is the table that stores the task groups of fields and is used to set the 
        'enable/disable, readonly and visible properties of controls.
        Try
            Dim DsTblRow As DataRow
            Dim DscolNew As DataColumnCollection
            Dim ColumnType As Type

            dsFlds = New DataSet
            ' This name becomes the root element when the DataSet is written as XML.
            dsFlds.DataSetName = "DETAIL"

            'dataset for control values
            dsFlds.Tables.Add("TBLCONTROL")
            ' Each table gets one blank row before its columns exist, so every column starts as
            ' DBNull in that row. All values are held as strings.
            DsTblRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(DsTblRow)

            DscolNew = dsFlds.Tables("TBLCONTROL").Columns
            With DscolNew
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

            'Dataset for definition of control values fetched from the table TBLCONTROLDEF
            dsFlds.Tables.Add("TBLCONTROLDEF")
            DsTblRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DsTblRow)

            DscolNew = dsFlds.Tables("TBLCONTROLDEF").Columns
            With DscolNew
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            'dataset for OM task used to store the task groups fro enabling and disabling as well as making
            'the control visible/invisible and updatable/readonly
            dsFlds.Tables.Add("TBLOMTASK")
            DsTblRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(DsTblRow)


            DscolNew = dsFlds.Tables("TBLOMTASK").Columns
            With DscolNew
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

#End Region

#Region "Functions for Save, Query, Delete, Clear the data entered in screen"

    Public Function FnSaveValues()
        Try
            Dim strOpStatus As String
            Dim strArr() As String
            Dim strXMLSchema As String

            ' Control values are gathered before the message is serialised, so the business layer
            ' receives what is on screen now.
            FnAssignToDataset()
            'Validations are present in the IT that is called
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Element 0 of the result is the status and element 1 is the returned XML. That XML is
            ' loaded back into ColnEntVar and dsFlds before FnExecuteTask, so the tasks see the
            ' stored values.
            strArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strOpStatus = strArr(0)

            FnExecuteTask(False)
            Return strOpStatus
        Catch
            Throw
        End Try
    End Function

    'Populates Dataset from Database
    Public Function FnRetValues() As String
        Try
            Dim strOpStatus As String
            Dim strArr() As String

            FnAssignToDataset()
            'Validations are present in the IT that is called
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strOpStatus = strArr(0)
            FnExecuteTask(False)
            Return strOpStatus

        Catch
            Throw
        End Try

    End Function

    Public Function FnGetUnauthorised() As String
        Try
            Dim strOpStatus As String
            Dim strArr() As String


            FnAssignToDataset()
            'Validations are present in the IT that is called
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The unauthorised, history, draft and plain fetch functions make identical calls.
            ' Nothing in these bodies distinguishes them; any difference must come from the values
            ' sent.
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strOpStatus = strArr(0)
            FnExecuteTask(False)
            Return strOpStatus

        Catch
            Throw
        End Try

    End Function

    Public Function FnGetHistoryValues() As String
        Try
            Dim strOpStatus As String
            Dim strArr() As String


            FnAssignToDataset()
            'Validations are present in the IT that is called
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strOpStatus = strArr(0)
            FnExecuteTask(False)
            Return strOpStatus

        Catch
            Throw
        End Try

    End Function

    Public Function FnGetDraftValues() As String
        Try
            Dim strOpStatus As String
            Dim strArr() As String

            FnAssignToDataset()
            'Validations are present in the IT that is called
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strOpStatus = strArr(0)
            FnExecuteTask(False)
            Return strOpStatus

        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try
            Dim strOpStatus As String
            Dim strArr() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Delete follows the same order as save: collect values, stamp the time, call, reload
            ' the reply, then run tasks.
            strArr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strOpStatus = strArr(0)
            FnExecuteTask(False)
            Return strOpStatus

        Catch
            Throw

        End Try
    End Function

#End Region

End Class
