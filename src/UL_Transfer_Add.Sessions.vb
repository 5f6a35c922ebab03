Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Xml
Imports System.IO
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Text.RegularExpressions
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Math

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.Configuration
Imports System.Web.Security
Imports System.Threading

Imports TTDataAccess
Imports TTtext
Imports TTDateWeb

Imports OM_CustInfo
Imports DAL_CustInfo


Partial Class UL_Transfer_Add
    Inherits System.Web.UI.Page

#Region " Page Level Function Blocks"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnInitScrSessions
    'Functionality 	: 	Full Page query string gets decomposed and set it up on the sessions
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnInitScrSessions()
        Try
            ' The previous hidden value is read before the field is rebuilt below. Fields missing
            ' from the query string can then be taken from the old value by position.
            Dim strPageValues As String
            strPageValues = HdnPageQryStrVal.Value
            Dim StrQryString As String

            StrQryString = Request.QueryString("MID")
            If StrQryString <> "" Then
                ' Builds "MID|SCR|MPT|ACR". Each query string value takes precedence, otherwise
                ' the same position of the earlier value is kept across postbacks. Only the last
                ' field has no trailing "|".
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPageValues, 1) & "|"
            End If

            StrQryString = Request.QueryString("SCR")
            If StrQryString <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPageValues, 2) & "|"
            End If

            StrQryString = Request.QueryString("MPT")
            If StrQryString <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPageValues, 3) & "|"
            End If

            StrQryString = Request.QueryString("ACR")
            If StrQryString <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPageValues, 4)
            End If

            ' HdnStrTag changes only when the fourth field is non-empty, so an empty ACR keeps the
            ' earlier tag.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnRtnBlnValue
    'Purpose	    : 	This function is used to get the boolean value of the ctrl
    'Arguments		:	ctrl
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            ' Maps the checked state to the "Y"/"N" form read back by FnSetBlnValue.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnSetBlnValue
    'Purpose	    : 	This function is used to set the Controls boolen value
    'Arguments		:	ctrl, ctrlValue
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only the exact value "Y" checks the control. Any other value, including empty,
            ' unchecks it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnChkDBNull
    'Functionality  : 	Check if NULL value has come from the database and if so set the 
    '                   value to the null equivalent of any field type
    'Arguments		:	strValue, StrType
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then
                        strValue = 0
                    End If
            End Select
            ' CR/LF pairs and lone CR or LF are removed anywhere in the value, then it is trimmed.
            ' For example, "AB" & vbCrLf & "C " gives "ABC". A null numeric comes back as "0".
            ' Other type names keep DBNull through the replacements.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnVerifyChildPage
    'Functionality : 	This function must be used to verify a page is a child page or not
    '   the query string CHILD is passed as YES from the child pages
    '   for opening the page as a child page we must specify the CHILD QueryString = YES for all child pages 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnVerifyChildPage()
        Try
            ' Any CHILD value other than YES or NO leaves IsChildPage as it was before it is saved
            ' to ViewState.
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

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnGetItAction
    'Functionality 	: 	This function should be called for calling the return from child calls
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnGetItAction()
        Dim ScrId As String
        Try
            ' Session keys are prefixed with the SCR field, so each screen instance reads only its
            ' own return values.
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' Both keys must be set before the returned action and key values are applied.
            If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(ScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(ScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnOMTaskGroupsProp
    'Functionality 	: 	This function must be used to manage the various tasks as group for 
    '                   controls like change Enable Disable for a set of controls
    'Arguments		:	
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim dRow As DataRow

            Dim RwCnt As Integer
            Dim i As Integer
            RwCnt = dsFlds.Tables("TBLOMTASK").Rows.Count - 1

            Dim GrpMemberCtlId As String
            Dim GrpEnableStatus As String
            Dim GrpVisibleStatus As String
            Dim GrpReadOnlyStatus As String
            Dim GrpRowHideStatus As String
            Dim GrpClearMember As String
            Dim GrpFocusToCtrlID As String
            Dim JSFunction As String
            For i = 0 To RwCnt
                dRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                GrpMemberCtlId = ""
                ' CTLID and FOCUSTOCTRL keep their case. The status flags are lowercased before
                ' being passed to the script.
                GrpMemberCtlId = Trim(FnChkDBNull(dRow.Item("CTLID"), "String"))
                GrpEnableStatus = LCase(Trim(FnChkDBNull(dRow.Item("ENABLE"), "String")))
                GrpVisibleStatus = LCase(Trim(FnChkDBNull(dRow.Item("VISIBLE"), "String")))
                GrpReadOnlyStatus = LCase(Trim(FnChkDBNull(dRow.Item("READONLY"), "String")))
                GrpRowHideStatus = LCase(Trim(FnChkDBNull(dRow.Item("ROWHIDE"), "String")))
                GrpClearMember = LCase(Trim(FnChkDBNull(dRow.Item("CLEARCTL"), "String")))
                GrpFocusToCtrlID = Trim(FnChkDBNull(dRow.Item("FOCUSTOCTRL"), "String"))
                ' Rows without CTLID are skipped entirely, including their focus target.
                If GrpMemberCtlId <> "" Then

                    ' One FnTaskGroupsProp call per row, each on its own line. With no qualifying
                    ' rows the result stays Nothing, which the caller treats as empty.
                    JSFunction &= "FnTaskGroupsProp('" & GrpMemberCtlId & "','" & GrpEnableStatus & "','" & GrpVisibleStatus & "','" & GrpReadOnlyStatus & "','" & GrpRowHideStatus & "','" & GrpClearMember & "')" & vbCrLf
                    If GrpFocusToCtrlID <> "" Then
                        ' A later row with a focus target overwrites the one stored by an earlier
                        ' row.
                        ViewState("FocusToCtrl") = GrpFocusToCtrlID
                        SetFocus(GrpFocusToCtrlID)
                    End If
                End If

                dRow = Nothing
            Next
            Return JSFunction
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnGetOMTaskGroup
    'Functionality 	: 	This function must be called in the (FnControlTasks - Function of OM_RtnSet.aspx) to 
    '                   control Enable, Disable, Visbible, InVisible etc of the group controls
    'Arguments		:	
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim strGetOMTaskGroup As String
            strGetOMTaskGroup = FnOMTaskGroupsProp(dsFlds)


            If strGetOMTaskGroup <> "" Then
                ' Both branches store the script in ViewState. The flag only tells
                ' ProcRegStartOMTask whether a startup script keyed "OMTask" is already
                ' registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strGetOMTaskGroup
                    ProcRegStartOMTask(strGetOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strGetOMTaskGroup
                    ProcRegStartOMTask(strGetOMTaskGroup, True)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnAsgnCaptn
    'Functionality 	: 	Assign Caption if Available in Resource XML File
    'Arguments		:	xmlDoc, strCaptn, ResValue
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim ChildNode As XmlNode
            Dim ChildNodeList As XmlNodeList
            Dim ResVal As Boolean

            ResVal = False

            ' A Nothing or empty resource value returns strCaptn unchanged and leaves the XML
            ' untouched.
            If ResValue <> Nothing Then

                ChildNode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")

                If Not IsNothing(ChildNode) Then
                    ChildNodeList = ChildNode.ParentNode.SelectNodes("PageCtlCaption")

                    If ChildNodeList.Count > 0 Then
                        ' Only the first PageCtlCaption under the matching control is overwritten,
                        ' and this changes the caller's document in place.
                        ChildNodeList.Item(0).InnerText = ResValue
                        ResVal = True
                    End If
                End If

            End If
            If ResVal Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnAssgnSessValFrmOM
    'Functionality 	: 	Assignment Of Values into the Session Directly As sent from the OM
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim StrName() As String
                ' Expects "name|value" entries separated by commas, for example "A|1,B|2". An
                ' entry without "|" is skipped. Parts after a second "|" are ignored.
                StrName = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim mcnt As Integer
                Dim icntr As Integer
                mcnt = StrName.Length - 1
                For icntr = 0 To mcnt
                    If StrName(icntr) <> "" Then
                        Dim SessArr(2) As String
                        SessArr = FnSplit(StrName(icntr), "|")
                        If SessArr(0) <> "" AndAlso SessArr.Length > 1 Then
                            Session.Item(SessArr(0)) = SessArr(1)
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
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnCtlSpecTasks
    'Functionality 	: 	This function must be used to Load all the Control Specific Lookup(Combo) Data 
    '                   (used in Fn_CtlSpecTasks of OM_RtnSet.aspx)
    'Arguments		:	CtlId As String
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Only CBOCyID has list data. Other control ids do nothing.
            Select Case CtlID
                'Call the corresponding Function for Filling the Data for the corresponding Combo
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "cy")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnRecModifyStatus
    'Functionality 	: 	Added to Maintain Modified Status on the Same Node if the data record has a Different Toolbar Option
    'Arguments		:	IsFrmErrMsg As Boolean 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim stoolTxt() As String
            Dim stoolTxtVST() As String
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    ' HDNDynTlBrChange starts with the toolbar option before the first "#". A
                    ' pending change made under a different option is parked in ViewState and the
                    ' hidden field is cleared.
                    stoolTxt = Split(HDNDynTlBrChange.Value, "#")
                    If stoolTxt(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    stoolTxtVST = Split(ViewState("DynTlBar"), "#")
                    ' On the error path the parked change is restored only if the current option
                    ' matches the one it was recorded under.
                    If stoolTxtVST(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnFillcombo
    'Functionality 	: 	Data Filled for the Combo
    'Arguments		:	ctrlName As Web.UI.WebControls.DropDownList, strPurpose As String
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim ctrlTable As DataTable
            Dim totrows As Integer
            Dim i As Integer
            Dim Ds As DataSet
            Dim strSltVal As String = "<Select>"
            Dim strSlectedVal As String = ""
            ' The request timestamp is refreshed before the entity is serialized for the list
            ' request.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection is captured before Items.Clear so it can be reselected after
            ' the reload.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSltVal = ctrlName.SelectedItem.Text
                strSlectedVal = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ' The placeholder always comes first with value "", which is what an unselected list
            ' restores to.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If Ds.Tables.Count > 0 Then
                ctrlTable = Ds.Tables(0)
                If ctrlTable.Rows.Count > 0 Then
                    totrows = ctrlTable.Rows.Count - 1
                    For i = 0 To totrows
                        ' With two or more columns, column 0 is the text and column 1 the value.
                        ' With a single column, it supplies both.
                        If ctrlTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(ctrlTable.Rows(i)(0), ctrlTable.Rows(i)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(ctrlTable.Rows(i)(0), ctrlTable.Rows(i)(0)))
                        End If
                    Next
                End If
                ctrlTable = Nothing
            End If
            ' The previous value, or "" for the placeholder, is selected again when it exists in
            ' the reloaded list; otherwise FindByValue returns Nothing and nothing is selected.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strSlectedVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strSlectedVal, "String")).Selected = True

        Catch
            Throw
        End Try
    End Function


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	FnFormDenomXML
    'Functionality 	: 	Form the Denomination XML to be Passed to the SetMethod of the Transaction BO
    'Arguments		:	objBOCtrl As TTBusnOptions, objDenom As CyDenom
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Dim cntRows As Integer
        Dim cntColsdsCyUnq As Integer
        Dim isFound As Boolean
        Dim curTotalAmt As Double

        Dim Cnt As Integer

        Try
            Dim dsCol As DataSet = New DataSet
            Dim dsCyUnq As DataSet = New DataSet

            'Form the Denomination XML being the same here so as to send it to the respective Denomination BO.
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.tYes And Not IsNothing(objDenom) Then     'Checks wheather a Denomination XML is required
                ' An empty GetXML also skips the build. A non-empty one must parse to at least one
                ' table holding CyID, TxnAmount and Option columns.
                If objBOCtrl.GetXML <> "" Then        'Condition to check if a proper Datset is Formed
                    dsCyUnq = New DataSet

                    dsCyUnq.Tables.Add("Table")
                    Dim colls As DataColumnCollection = dsCyUnq.Tables(0).Columns
                    dsCyUnq.Tables(0).TableName = "ITEMDET"
                    Cnt = 0
                    dsCyUnq.DataSetName = "DenomDet"

                    With colls        'Add the user defined columns into the denomination detail dataset
                        .Add("CyID", Type.GetType("System.String"))
                        .Add("Amount", Type.GetType("System.String"))
                        .Add("DenAmt", Type.GetType("System.String"))
                        .Add("TxnType", Type.GetType("System.String"))
                    End With

                    dsCol = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")   'Fill the Dataset with the Data from the Transaction BO Get.

                    cntRows = dsCol.Tables(0).Rows.Count - 1
                    ' Totals TxnAmount per CyID, in order of first appearance. For example, rows
                    ' USD 100, EUR 50, USD 25 give USD 125 and EUR 50.
                    For i As Integer = 0 To cntRows
                        If dsCyUnq.Tables(0).Rows.Count > 0 Then
                            isFound = False
                            cntColsdsCyUnq = dsCyUnq.Tables(0).Rows.Count - 1
                            For k As Integer = 0 To cntColsdsCyUnq
                                ' A match sets isFound, and the amount is added to the existing
                                ' row further down. The curTotalAmt sum on this branch is not what
                                ' gets stored.
                                If dsCol.Tables(0).Rows(i).Item("CyID") = dsCyUnq.Tables(0).Rows(k).Item("CyID") Then
                                    curTotalAmt = CDbl(dsCol.Tables(0).Rows(i).Item("TxnAmount")) + curTotalAmt
                                    isFound = True
                                    Exit For
                                Else
                                    ' For a currency not yet in the table, curTotalAmt ends as
                                    ' this row's own TxnAmount, so a new currency row starts from
                                    ' its first amount.
                                    curTotalAmt = CDbl(dsCol.Tables(0).Rows(i).Item("TxnAmount"))
                                End If
                            Next
                        Else
                            curTotalAmt = CDbl(dsCol.Tables(0).Rows(i).Item("TxnAmount"))
                        End If
                        ' Cnt equals the index of the row just added, because rows are only ever
                        ' appended here. TxnType comes from the first row seen for that currency.
                        If isFound = False Then
                            Dim drNewRow As DataRow
                            drNewRow = dsCyUnq.Tables(0).NewRow
                            dsCyUnq.Tables(0).Rows.Add(drNewRow)
                            With dsCyUnq.Tables(0).Rows(Cnt)
                                .Item("CyID") = dsCol.Tables(0).Rows(i).Item("CyID")
                                .Item("Amount") = curTotalAmt
                                .Item("DenAmt") = "0"
                                .Item("TxnType") = dsCol.Tables(0).Rows(i).Item("Option")
                            End With
                            Cnt = Cnt + 1
                        Else
                            cntColsdsCyUnq = dsCyUnq.Tables(0).Rows.Count - 1
                            For j As Integer = 0 To cntColsdsCyUnq
                                If dsCol.Tables(0).Rows(i).Item("CyID") = dsCyUnq.Tables(0).Rows(j).Item("CyID") Then
                                    ' Amount is a string column, so it is converted to Double
                                    ' before adding and stored back as text. DenAmt goes back to
                                    ' "0" whenever the total changes.
                                    dsCyUnq.Tables(0).Rows(j).Item("Amount") = CDbl(dsCyUnq.Tables(0).Rows(j).Item("Amount")) + CDbl(dsCol.Tables(0).Rows(i).Item("TxnAmount"))
                                    dsCyUnq.Tables(0).Rows(j).Item("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(dsCyUnq)
                End If
            End If
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " WebMethod"

#End Region

#Region " Public Overridable Function/s"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:	ProcRetKeyFldValFrmSes
    'Functionality 	: 	This Function is going to be called when the return is coming from the child page.
    'Arguments		:	KeyWords
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overridable Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim rVal() As String
        Dim RtrnValue As String

        Try
            ' Fields from index 3 onward map to the controls. A shorter key list leaves the
            ' remaining controls unchanged.
            rVal = Split(KeyWords, StrSeperator)
            Dim rCnt, i As Integer
            rCnt = rVal.Length - 1
            For i = 3 To rCnt
                Select Case i
                    Case 3
                        HDNOprBrID.Value = rVal(3).ToString
                    Case 4
                        FnSetBlnValue(CHKCHKForIDH, rVal(4).ToString)
                    Case 5
                        TXTOprID.Text = rVal(5).ToString
                    Case 6
                        LBLBusnDt.Text = rVal(6).ToString
                    Case 7
                        TTNInsGrpID.Text = rVal(7).ToString
                End Select
            Next
            If rVal.Length > 2 Then
                RtrnValue = rVal(2)
                ' Returned action "C" becomes "M", an empty one becomes "Z", and anything else is
                ' used as is. A key list of fewer than three parts also gives "Z".
                If RtrnValue = "C" Then
                    ToolTxt.Value = "M"                    '"FIND"
                ElseIf RtrnValue = "" Then
                    ToolTxt.Value = "Z"
                Else
                    ToolTxt.Value = rVal(2)
                End If

                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"                 'To Load All Pending Verification Data on FIND
                End If
                ' PRIMARYKEY is cleared after every return, so a value is applied at most once.
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:   FnAsgnSessionVar
    'Functionality 	: 	Assigning The Session Variable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FnAsgnSessionVar()
        Try
            ' A temporary operation tag in ViewState takes precedence over evOprtnTag. Only its
            ' first character is passed on, and "G" is stored as "N".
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

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:   FnRetSessionVar
    'Functionality 	: 	Retriving The Session Variable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" always forces action "V", whatever the parent page stored.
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

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:   FnSaveValues
    'Functionality 	: 	Save data with OM that follows Socket logic for connection to BO 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FnSaveValues()
        Try
            ' Control values are copied into dsFlds before it is serialized. Skipping this would
            ' send stale values.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRslt() As String        'Holds the return value from the Set method of OM.
            ' Result element 0 is the status returned to the caller. Element 1 is XML read back
            ' into dsFlds, so at least two elements must come back.
            strRslt = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRslt(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnSaveValues = strRslt(0)
            ' Runs after dsFlds holds the returned data, so the tasks see the saved record.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Function name	:   FnRetValues()
    'Functionality 	: 	Retrieve data with OM that follows Socket logic for connection to BO 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRslt() As String        'Holds the return value from the Fetch method of OM.
            ' Same sequence as the save: dataset refresh, timestamp, then fetch. The fetched XML
            ' replaces dsFlds before tasks run.
            strRslt = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRslt(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnRetValues = strRslt(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
