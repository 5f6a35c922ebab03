' Partial class of an ASP.NET page holding helpers for rebuilding page state across postbacks,
' normalising database values, turning OM task rows into client script, copying OM session pairs
' into Session, filling drop-downs, building denomination XML and restoring parent-screen fields
' from a delimited session string. HdnPageQryStrVal carries the four parts MID|SCR|MPT|ACR, and
' its second part (the screen ID) prefixes the session keys read in FnGetItAction. ViewState keeps
' the OM task script, the focus control, the child-page flag and the parked dynamic toolbar string
' between requests. The save and fetch paths must run FnAssignToDataset and stamp evDateTime
' before ColnEntVar and dsFlds are serialised for objOMan, then read the reply back into them
' before FnExecuteTask.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Xml
Imports System.Web.UI.Page
Imports System.Web.Services
Imports System.Web.Services.WebService
Imports Wfc.App.CS.UIAdapter.Web
Imports System.Web.HTTPApplication
Imports Wfc.Core.Common
Imports System.Web.HttpServerUtility
Imports System.Data
Imports Wfc.BizComp
Imports System.Web.UI.HtmlControls
Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page
#Region "Code Scope"
#Region "TYPE THIN : First Load"
#Region "HELPER FUNCTIONS"
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each part comes from the query string when it
    ''' is present, otherwise from the same position of the previous hidden value, so the parts
    ''' survive postbacks that carry no query string. Example: ?MID=5&amp;SCR=12&amp;MPT=A&amp;ACR=X
    ''' gives "5|12|A|X", and a later bare postback re-reads positions 1 to 4 and keeps "5|12|A|X".
    ''' Only the first three parts get a trailing "|".
    ''' </summary>
    Private Function FnInitScrSessions()

        Try

            ' The old value is copied first because every fallback below reads from it while the
            ' hidden field is being overwritten.
            Dim StrTempQryStrVal As String
            StrTempQryStrVal = HdnPageQryStrVal.Value
            ' A missing parameter gives Nothing, which VB string comparison treats as equal to "",
            ' so absent and empty parameters both take the fallback.
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTempQryStrVal, 1) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTempQryStrVal, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTempQryStrVal, 3) & "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTempQryStrVal, 4)
            End If
            ' HdnStrTag takes the ACR part only when that part is non-empty; otherwise it keeps
            ' whatever it held before.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The control is late bound, so any object with a Checked property works. The method returns
    ''' "Y" only when Checked is True and "N" otherwise. An object without Checked fails at run
    ''' time, and the error is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            End If
            Return "N"
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Inverse of FnRtnBlnValue. Only the exact string "Y" checks the control, while "y", "", "N"
    ''' or any other value unchecks it. ProcRetKeyFldValFrmSes uses it to restore a check box from a
    ''' session string.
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
    ''' DBNull becomes "" for "String" and 0 for the Int16/Int32/Int64 and Double type names. The
    ''' type name is matched after trimming and without regard to case. Every value then has its
    ''' line breaks stripped and is trimmed, so " AB" &amp; vbCrLf &amp; "C " returns "ABC".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)

        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
                Case UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            ' The CR+LF pair is removed first, then lone CR and lone LF, so every line break
            ' disappears entirely rather than leaving a space.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "Page Verification For Child, Tab, Action"

    ''' <summary>
    ''' CHILD absent gives False, "YES" gives True and "NO" gives False. Any other value leaves
    ''' IsChildPage unchanged. The result is kept in ViewState for later postbacks that lack the
    ''' query string.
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
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the screen ID, the second part of HdnPageQryStrVal, as the prefix of session keys. Only
    ''' when both &lt;scr&gt;PrntTlBarAXN and &lt;scr&gt;CALLED exist does it copy the parent
    ''' toolbar action into evOprtnTag and restore key fields from the CALLED string. If either key
    ''' is missing, the method does nothing.
    ''' </summary>
    Private Function FnGetItAction()

        Try
            Dim strScrId As String

            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
            Exit Function
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "CASE OM : Getting Task Group Properties"
    ''' <summary>
    ''' Builds one client-side FnTaskGroupsProp call per TBLOMTASK row whose CTLID is non-empty,
    ''' each call ending in CR+LF. The flag values are lower-cased, while CTLID and the focus
    ''' control keep their case. For example, CTLID=TXTA, ENABLE=Y and VISIBLE=N yield
    ''' FnTaskGroupsProp('TXTA','y','n','','',''). Rows with an empty CTLID are skipped, including
    ''' their focus control.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String

        Try
            Dim StrTaskGroup As String
            Dim StrCtlId As String
            Dim strFocusCtrl As String
            Dim StrTaskEnable As String
            Dim StrTaskRead As String
            Dim StrTaskVisible As String
            Dim StrTaskHidden As String
            Dim StrTaskClear As String
            Dim IntGrp As Integer
            For IntGrp = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count() - 1
                With dsFlds.Tables("TBLOMTASK").Rows(IntGrp)
                    strFocusCtrl = ""
                    StrCtlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrTaskEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrTaskVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrTaskRead = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrTaskHidden = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrTaskClear = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    strFocusCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If Not StrCtlId = "" Then

                        StrTaskGroup = StrTaskGroup & "FnTaskGroupsProp('" & StrCtlId & "','" & StrTaskEnable & "','" & StrTaskVisible & "','" & StrTaskRead & "','" & StrTaskHidden & "','" & StrTaskClear & "')" & Chr(13) & Chr(10)
                        ' Every qualifying row with FOCUSTOCTRL calls SetFocus, and ViewState
                        ' keeps only the last one seen.
                        If Not strFocusCtrl = "" Then
                            ViewState("FocusToCtrl") = strFocusCtrl
                            SetFocus(strFocusCtrl)
                        End If
                    End If
                End With
            Next
            ' When no row qualifies, StrTaskGroup was never assigned and is Nothing, which callers
            ' comparing with "" treat as empty.
            Return StrTaskGroup
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "CASE OM : Registering OM For Task Properties"
    ''' <summary>
    ''' Stores the generated script in ViewState("OMTaskGroup") and hands it to ProcRegStartOMTask.
    ''' The second argument is True when the "OMTask" startup script is already registered on this
    ''' page and False otherwise. An empty script registers nothing.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)

        Try
            Dim StrTaskGroup As String
            StrTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If Not StrTaskGroup = "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrTaskGroup
                    ProcRegStartOMTask(StrTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrTaskGroup
                    ProcRegStartOMTask(StrTaskGroup, True)
                End If
            End If
        Catch
            Throw
        End Try
        Exit Function
    End Function
#End Region

#Region "CASE OM : Assigning Caption"
    ''' <summary>
    ''' Edits xmlDoc in place. When ResValue is non-empty, the first PageCtlCaption under the
    ''' DETAIL/Table whose PageCtlName equals StrName is set to ResValue, and ResValue is returned.
    ''' Otherwise strCaptn is returned unchanged. Example: StrName "TXTOprID" with a matching node
    ''' and ResValue "Teller" makes that caption "Teller" and returns "Teller".
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String

        Try
            Dim blnNodeAsgned As Boolean = False
            Dim strDocElemnt As String
            Dim PgeCtrlCapNd As System.Xml.XmlNodeList
            Dim CtrlIdNd As System.Xml.XmlNode
            ' Comparing a string with Nothing in VB also matches "", so an empty ResValue leaves
            ' the document untouched.
            If Not ResValue = Nothing Then
                strDocElemnt = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                CtrlIdNd = xmlDoc.SelectSingleNode(strDocElemnt)
                If Not IsNothing(CtrlIdNd) Then
                    PgeCtrlCapNd = CtrlIdNd.ParentNode.SelectNodes("PageCtlCaption")
                    If PgeCtrlCapNd.Count > 0 Then
                        PgeCtrlCapNd.Item(0).InnerText = ResValue
                        blnNodeAsgned = True
                    End If
                End If
            End If
            If blnNodeAsgned = True Then
                Return ResValue
            End If

            Return strCaptn
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "LOCAL : Assigning Value To Session"
    ''' <summary>
    ''' evOMSessionValue is a comma-separated list of key|value pairs, and each entry with a
    ''' non-empty key and a "|" sets Session(key) = value. Example: "A|1,B|2,,C" stores A=1 and B=2,
    ''' and skips the empty entry and "C". For "D|x|y" only "x" is stored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()

        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim arrSessAndVal() As String
                arrSessAndVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim intSes As Integer
                For intSes = 0 To (arrSessAndVal.Length() - 1)
                    If Not arrSessAndVal(intSes) = "" Then
                        ' The declared size is discarded when FnSplit's result is assigned, so the
                        ' Length check below is what guards index 1.
                        Dim arrKeysAndVal(2) As String
                        arrKeysAndVal = FnSplit(arrSessAndVal(intSes), "|")
                        If Not arrKeysAndVal(0) = "" AndAlso arrKeysAndVal.Length > 1 Then
                            Session(arrKeysAndVal(0)) = arrKeysAndVal(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Wraps the VB Split function; an empty Value yields a one-element array holding "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()

        Try
            Dim strTmpTaskStr() As String
            strTmpTaskStr = Split(Value, Splitter)
            Return strTmpTaskStr
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "GLOBAL : Ctl Specific Tasks"
    ''' <summary>
    ''' Only CBOCyID is handled, by refilling it with the "cy" list; any other control ID is
    ''' ignored.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)

        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "cy")
            End Select

        Catch
            Throw
        End Try
    End Function
#End Region
#Region "LOCAL : RECORD MODIFIED RETAIN THE FOCUS IN QUERY VERSIONS"
    ''' <summary>
    ''' HdnDynTlBrChange holds a "#"-separated string whose first part is compared with the current
    ''' toolbar action in ToolTxt. On the normal path, a value whose first part differs from ToolTxt
    ''' is parked in ViewState and the field is cleared. On the error path, a parked value whose
    ''' first part equals ToolTxt is moved back into the field and ViewState is cleared. Example:
    ''' "M#..." with ToolTxt "Z" is parked, then restored later when an error occurs with ToolTxt
    ''' "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)

        Try
            Dim StrTempArr() As String
            If IsFrmErrMsg = False Then
                If Not HdnDynTlBrChange.Value = "" Then
                    StrTempArr = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrTempArr(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrTempArr = Split(ViewState("DynTlBar"), "#")
                    If StrTempArr(0) = ToolTxt.Value Then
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
#Region "CASE FILL COMBO : COMBO FILLING"
    ''' <summary>
    ''' Remembers the selected value, clears the list, adds "&lt;Select&gt;" with value "", and then
    ''' adds one item per row of the first table that objOMan returns for strPurpose. Column 0 is
    ''' the text and column 1 the value, or column 0 is used for both when only one column exists.
    ''' The earlier value is then reselected if it is still present.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As Web.UI.WebControls.DropDownList, ByVal strPurpose As String)

        Try
            Dim dsTmp As DataSet
            Dim dtTab As DataTable, intRow As Integer
            Dim ctrlCode As String, ctrlDesc As String
            ctrlCode = "<Select>"
            ctrlDesc = ""
            ' evDateTime is stamped before the request is serialised, because it travels with
            ' ColnEntVar.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsTmp = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' With no selection, ctrlDesc stays "", which matches the "<Select>" entry added
            ' below.
            If Not IsNothing(ctrlName.SelectedItem) Then
                ctrlCode = ctrlName.SelectedItem.Text
                ctrlDesc = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            ' A reply with no tables leaves only the "<Select>" entry.
            If dsTmp.Tables.Count > 0 Then
                dtTab = dsTmp.Tables(0)
                If dtTab.Rows.Count > 0 Then
                    For intRow = 0 To dtTab.Rows.Count - 1
                        If dtTab.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTab.Rows(intRow).Item(0), dtTab.Rows(intRow).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTab.Rows(intRow).Item(0), dtTab.Rows(intRow).Item(0)))
                        End If
                    Next
                End If
                dtTab = Nothing
            End If
            'SELECT ETHE SELECTABLE ITEM IF ANY
            Dim selItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(ctrlDesc, "String"))
            If Not IsNothing(selItem) Then
                selItem.Selected = True
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "FILL TTDenom CONTROL"
    ''' <summary>
    ''' Sums TxnAmount per CyID from the business options XML into one ITEMDET row per currency, and
    ''' stores it as the denomination detail with DenAmt "0". This only happens when denominations
    ''' are required, objDenom is given and GetXML is not empty; otherwise DenomDet is left as it
    ''' was. For example, rows (USD 100), (EUR 50), (USD 25) give USD 125 and EUR 50.
    ''' </summary>
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim DsCalculated As DataSet = New DataSet()
            Dim Ds As DataSet = New DataSet()
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.Yes And Not IsNothing(objDenom) Then
                If Not objBOCtrl.GetXML = "" Then
                    Dim TmpRow As DataRow
                    Dim TmpCtr As Integer
                    Dim TmpCol As DataColumnCollection
                    Dim dblTmp As Double
                    Dim blnFound As Boolean
                    Dim TempCtr As Integer
                    Dim TempCtr2 As Integer
                    Ds = New DataSet
                    Ds.Tables.Add("Table")
                    TmpCol = Ds.Tables(0).Columns
                    Ds.Tables(0).TableName = "ITEMDET"
                    TmpCtr = 0
                    Ds.DataSetName = "DenomDet"
                    With TmpCol
                        .Add("CyID", System.Type.GetType("System.String"))
                        .Add("Amount", System.Type.GetType("System.String"))
                        .Add("DenAmt", System.Type.GetType("System.String"))
                        .Add("TxnType", System.Type.GetType("System.String"))
                    End With
                    DsCalculated = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    ' Each source row is matched against rows already added. A currency seen for
                    ' the first time is appended with its own TxnAmount, and a known currency has
                    ' TxnAmount added to the existing row in the second loop below. Tracing USD
                    ' 100, EUR 50, USD 25: USD 100 is appended, the EUR scan finds no match and
                    ' appends 50, and USD 25 matches row 0, which becomes 125.
                    For TempCtr = 0 To DsCalculated.Tables(0).Rows.Count - 1
                        If Ds.Tables(0).Rows.Count > 0 Then
                            blnFound = False
                            For TempCtr2 = 0 To Ds.Tables(0).Rows.Count - 1
                                If DsCalculated.Tables(0).Rows(TempCtr)("CyID") = Ds.Tables(0).Rows(TempCtr2)("CyID") Then
                                    dblTmp = CDbl(DsCalculated.Tables(0).Rows(TempCtr)("TxnAmount")) + dblTmp
                                    blnFound = True
                                    Exit For
                                Else
                                    dblTmp = DsCalculated.Tables(0).Rows(TempCtr)("TxnAmount")
                                End If
                            Next
                        Else
                            dblTmp = DsCalculated.Tables(0).Rows(TempCtr)("TxnAmount")
                        End If
                        If blnFound = False Then
                            TmpRow = Ds.Tables(0).NewRow()
                            Ds.Tables(0).Rows.Add(TmpRow)
                            ' TmpCtr is incremented once per appended row, so it always equals the
                            ' index of the row just added.
                            With Ds.Tables(0).Rows(TmpCtr)
                                .Item("CyID") = DsCalculated.Tables(0).Rows(TempCtr)("CyID")
                                .Item("Amount") = dblTmp
                                .Item("DenAmt") = "0"
                                .Item("TxnType") = DsCalculated.Tables(0).Rows(TempCtr)("Option")
                            End With
                            TmpCtr = TmpCtr + 1
                        Else
                            For TempCtr2 = 0 To Ds.Tables(0).Rows.Count - 1
                                If DsCalculated.Tables(0).Rows(TempCtr)("CyID") = Ds.Tables(0).Rows(TempCtr2)("CyID") Then
                                    ' Amount is a String column, so the running total is converted
                                    ' with CDbl on each addition. TxnType is not updated here, so
                                    ' it keeps the Option of the first row seen for that currency.
                                    Ds.Tables(0).Rows(TempCtr2)("Amount") = CDbl(Ds.Tables(0).Rows(TempCtr2)("Amount")) + CDbl(DsCalculated.Tables(0).Rows(TempCtr)("TxnAmount"))
                                    Ds.Tables(0).Rows(TempCtr2)("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(Ds)
                End If
            End If
        Catch
            Throw

        End Try
    End Function
#End Region

#Region "Returns Parent Screen KeyVal"
    ''' <summary>
    ''' KeyWords is split on StrSeperator. Part 2 selects the toolbar action, and parts 3 to 7
    ''' restore HDNOprBrID, the CHKCHKForIDH check box (via Y/N), TXTOprID, LBLBusnDt and
    ''' TTNInsGrpID. Parts beyond 7 are ignored, and controls whose parts are missing keep their
    ''' current values, because the loop stops at the array length.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strSessionContainer() As String
            strSessionContainer = Split(KeyWords, StrSeperator)
            Dim intCnt As Integer
            For intCnt = 3 To (strSessionContainer.Length - 1) Step 1
                Select Case intCnt
                    Case 3
                        HDNOprBrID.Value = strSessionContainer(3).ToString
                    Case 4
                        FnSetBlnValue(CHKCHKForIDH, strSessionContainer(4).ToString)
                    Case 5
                        CType(TXTOprID, TextBox).Text = strSessionContainer(5).ToString
                    Case 6
                        LBLBusnDt.Text = strSessionContainer(6).ToString
                    Case 7
                        CType(TTNInsGrpID, TextBox).Text = strSessionContainer(7).ToString
                End Select
            Next intCnt
            If strSessionContainer.Length > 2 Then
                ' "C" maps to "M", empty maps to "Z", and any other code passes through. Example:
                ' parts "a","b","C","10","Y" give ToolTxt "M", HDNOprBrID "10" and a checked
                ' CHKCHKForIDH.
                Select Case strSessionContainer(2)
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = strSessionContainer(2)
                End Select
                ' With a PRIMARYKEY in session, the page loads that key and the ACRONYM, shows
                ' BtnParent, loads business options and rebuilds denominations. FnFormDenomXML
                ' receives no CyDenom, so its guard skips the DenomDet assignment. The page then
                ' replays the toolbar action and sets ShowPending.
                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"
                End If
                ' Cleared whether or not it was set, so a later call cannot reuse an earlier key.
                Session("PRIMARYKEY") = Nothing
            Else
                ' A string with fewer than two separators passes no action, so the page falls back
                ' to "Z".
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "LOCAL FUNCTIONS SHARED BETWEEN ACTIONS AND CLICK EVENTS"
#Region "TO ASIGN SESSION VARIABLE"
    ''' <summary>
    ''' Stores the first letter of the operation tag in Session("ParentPgAction").
    ''' ViewState("OprtnTagTemp") is used when set, otherwise the evOprtnTag column. A tag starting
    ''' with "G" is stored as "N", so "GX" gives "N" and "M1" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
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
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "TO RETT SESSION VAR"
    ''' <summary>
    ''' Counterpart of FnAsgnSessionVar. It sets ToolTxt to "V" on V-type screens and otherwise to
    ''' the stored ParentPgAction. It then copies that action into evOprtnTag and pushes the page
    ''' values into the dataset.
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
#Region "SAVE BUTTON CLICKED"
    ''' <summary>
    ''' Page values are pushed into dsFlds before evDateTime is stamped and the data is serialised
    ''' for FnSetToDB. The reply's element 1 is XML read back into ColnEntVar and dsFlds, and
    ''' element 0 is returned. FnExecuteTask runs last so that it sees the refreshed dataset.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim arrChk() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            arrChk = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrChk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrChk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
        Exit Function
    End Function
#End Region
#Region "GET DATAS FROM DB AFTER THE USER ENTRIES THE FIELD"
    ''' <summary>
    ''' Follows the same order as FnSaveValues but calls FnFetchFrmDB, returning element 0 of the
    ''' reply after the XML in element 1 has been loaded into the dataset.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim arrChk() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            arrChk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrChk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrChk(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
        Exit Function
    End Function
#End Region

#End Region
#End Region
End Class
