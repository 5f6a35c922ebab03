' Rebuilds the page's pipe-separated context string from the query string or from the earlier
' hidden value, reads child-page and toolbar state, and restores key field values passed through
' the session. It turns task-group rows into client script calls registered at startup, fills
' drop-down lists from list data and writes captions into a caption XML. It also groups
' transaction rows from business options by currency into a denomination summary. State is shared
' through hidden fields, ViewState and Session. FnInitScrSessions must run before any method that
' reads the session prefix from HdnPageQryStrVal, such as FnGetItAction.
Imports WELNONO.OM_CustInfo
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four pipe-separated parts: MID|SCR|MPT|ACR. Each part comes
    ''' from the query string when it is present. Otherwise FnRetPageHdnVal reads it from the same
    ''' position of the value the field held before, so the context survives requests that carry no
    ''' query string. For example, MID=CM20 and SCR=SH with no MPT or ACR give "CM19|SH|", followed
    ''' by the third and fourth parts of the earlier value.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrTempHdnVal As String
            Dim objTempCtrl As HtmlControls.HtmlInputHidden
            ' The old value is copied before the field is overwritten below, because the fallback
            ' parts for SCR, MPT and ACR are read from this copy.
            StrTempHdnVal = HdnPageQryStrVal.Value
            If (Request.QueryString("MID") <> "") Then
                ' A MID of CM20 is stored as CM19; every other nonempty MID is kept as given.
                If (Request.QueryString("MID") = "CM20") Then
                    HdnPageQryStrVal.Value = "CM19|"
                Else
                    HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
                End If
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTempHdnVal, 1) & "|"
            End If
            If (Request.QueryString("SCR") <> "") Then
                objTempCtrl = HdnPageQryStrVal
                objTempCtrl.Value = objTempCtrl.Value & Request.QueryString("SCR") & "|"
            Else
                objTempCtrl = HdnPageQryStrVal
                objTempCtrl.Value = objTempCtrl.Value & FnRetPageHdnVal(StrTempHdnVal, 2) & "|"
            End If
            If (Request.QueryString("MPT") <> "") Then
                objTempCtrl = HdnPageQryStrVal
                objTempCtrl.Value = objTempCtrl.Value & Request.QueryString("MPT") & "|"
            Else
                objTempCtrl = HdnPageQryStrVal
                objTempCtrl.Value = objTempCtrl.Value & FnRetPageHdnVal(StrTempHdnVal, 3) & "|"
            End If
            ' ACR is the last part, so no trailing "|" is appended after it.
            If (Request.QueryString("ACR") <> "") Then
                objTempCtrl = HdnPageQryStrVal
                objTempCtrl.Value = objTempCtrl.Value & Request.QueryString("ACR")
            Else
                objTempCtrl = HdnPageQryStrVal
                objTempCtrl.Value = objTempCtrl.Value & FnRetPageHdnVal(StrTempHdnVal, 4)
            End If
            ' HdnStrTag is updated only when the fourth part is nonempty; otherwise it keeps its
            ' earlier value.
            If (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Ctrl is late bound, so any object with a Checked property works. An object without it raises
    ''' a runtime error, which is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            'This function returns the boolean values to RML of entities.This value is returned to the RML
            'of entity variables accordingly by calling the proper EV and passing this returned value to it.It is used for 
            'Checkboxes and their values are expected to be Y and N for True and False Values.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            'This function sets the values of Checkboxes to on or off depending on the boolean values fetched
            'on the form.Ie.if Y is returned from fields supposed to be boolean then checkboxes are checked and in case
            'N is returned then checkboxes are unchecked in this case.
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
    ''' Both parameters are untyped, so the result is an Object. A DBNull string becomes "" and a
    ''' DBNull numeric becomes 0; then every line break is stripped and the text is trimmed. For
    ''' example, "12" &amp; vbCrLf becomes "12".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try   'This Function changes Null values to an empty string or zero
            ' Type names are compared trimmed and upper-cased, so " int32 " matches the numeric
            ' case.
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' IsChildPage becomes False when CHILD is absent, True for YES and False for NO. Any other
    ''' CHILD value leaves its current value unchanged. The result is kept in ViewState and in a
    ''' hidden field, so later requests and client script can read it.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
            HDNVUIsChildPage.Value = IsChildPage
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The second part of HdnPageQryStrVal is the key prefix for the session entries, so
    ''' FnInitScrSessions must have run first. The parent toolbar action is copied into evOprtnTag,
    ''' and the CALLED string unpacked into the page fields, only when both the PrntTlBarAXN and
    ''' CALLED entries exist.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrSessPrefix As String
            StrSessPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) 'Gets Page Sess Prefix
            If Not Session(StrSessPrefix & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrSessPrefix & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrSessPrefix & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrSessPrefix & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each TBLOMTASK row with a nonempty CTLID becomes one script line calling FnTaskGroupsProp
    ''' with the control id and five flags. The flags are lower-cased but the id keeps its case. A
    ''' row with CTLID "TXTA", ENABLE "Y" and the rest empty gives
    ''' FnTaskGroupsProp('TXTA','y','','','',''). With no usable rows the string is never assigned
    ''' and Nothing is returned, which compares equal to "" in the caller.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMTaskJS As String
            Dim rowTaskCntr As Integer
            Dim CtlId, CtlActn, FocusToCtrl, EnableCntrls, VisbleCntrls, ReadOnlyCntrls, RowHide As String
            Dim drOMTaskGroup As DataRow
            For rowTaskCntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drOMTaskGroup = dsFlds.Tables("TBLOMTASK").Rows(rowTaskCntr)
                CtlId = ""
                CtlId = Trim(FnChkDBNull(drOMTaskGroup("CTLID"), "String"))
                EnableCntrls = LCase(Trim(FnChkDBNull(drOMTaskGroup("ENABLE"), "String")))
                VisbleCntrls = LCase(Trim(FnChkDBNull(drOMTaskGroup("VISIBLE"), "String")))
                ReadOnlyCntrls = LCase(Trim(FnChkDBNull(drOMTaskGroup("READONLY"), "String")))
                RowHide = LCase(Trim(FnChkDBNull(drOMTaskGroup("ROWHIDE"), "String")))
                CtlActn = LCase(Trim(FnChkDBNull(drOMTaskGroup("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(drOMTaskGroup("FOCUSTOCTRL"), "String"))
                If CtlId <> "" Then
                    StrOMTaskJS = StrOMTaskJS & "FnTaskGroupsProp('" & CtlId & "','" & EnableCntrls & "','" & VisbleCntrls & "','" & ReadOnlyCntrls & "','" & RowHide & "','" & CtlActn & "')" & vbCrLf
                    ' When several rows name a focus control, the last one wins; a row with an
                    ' empty CTLID cannot set focus.
                    If FocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = FocusToCtrl
                    End If
                End If
                drOMTaskGroup = Nothing
            Next
            Return StrOMTaskJS
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The script is kept in ViewState in both branches. Only the flag passed to ProcRegStartOMTask
    ''' differs: it is True when a startup script under the OMTask key is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strScript As String
            strScript = FnOMTaskGroupsProp(dsFlds)
            If strScript <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strScript
                    ProcRegStartOMTask(strScript, False)
                Else
                    ViewState("OMTaskGroup") = strScript
                    ProcRegStartOMTask(strScript, True)
                End If
                ' FocusToCtrl persists in ViewState across postbacks, so a focus target set on an
                ' earlier request is applied again even when this data set names none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the DETAIL/Table entry whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in xmlDoc with ResValue. ResValue is returned only when that write happened;
    ''' otherwise the passed caption comes back unchanged. An empty ResValue compares equal to
    ''' Nothing in VB, so it is treated as absent.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim xmlNodeList As System.Xml.XmlNodeList
            Dim xmlNd As System.Xml.XmlNode
            Dim blnresource As Boolean
            Dim StrKeyword As String
            blnresource = False
            If ResValue <> Nothing Then
                StrKeyword = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(StrKeyword)
                If Not IsNothing(xmlNd) Then
                    xmlNodeList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = ResValue
                        blnresource = True
                    End If
                End If
            End If
            If blnresource Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs. For example, "BRID|001,USR|A" sets
    ''' Session("BRID") = "001" and Session("USR") = "A". Empty pairs and pairs with an empty key
    ''' are skipped, and anything after a second "|" is ignored. A pair without "|" has no value
    ''' element and is skipped too.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim arrTempSplitVals() As String
                Dim intArCol As Integer
                Dim intArCounter As Integer
                Dim strTempVals() As String
                arrTempSplitVals = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intArCol = arrTempSplitVals.Length - 1
                For intArCounter = 0 To intArCol
                    If Not arrTempSplitVals(intArCounter) = "" Then
                        ReDim strTempVals(2)
                        strTempVals = FnSplit(arrTempSplitVals(intArCounter), "|")
                        If Not strTempVals(0) = "" AndAlso strTempVals.Length > 1 Then
                            Session(strTempVals(0)) = strTempVals(1)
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
            Dim ArrSplitVals() As String
            ArrSplitVals = Split(Value, Splitter)
            Return ArrSplitVals
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only CBOCyID is handled, by refilling it through FnFillcombo with purpose "CY". Any other id
    ''' does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "CY")
            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The first "#"-separated part of HdnDynTlBrChange is a toolbar mode, compared with ToolTxt.
    ''' On a normal call, a value for a mode other than the current one is moved into ViewState and
    ''' the field is cleared. On a call from an error message, a stashed value whose mode now equals
    ''' ToolTxt is put back and the stash is emptied. For example, "M#..." with ToolTxt "A" is
    ''' stashed, then restored on a later error-path call once ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrStatus() As String
            Dim StrDynTlBarSess() As String
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrStatus = Split(HdnDynTlBrChange.Value, "#")
                    If StrStatus(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrDynTlBarSess = Split(ViewState("DynTlBar"), "#")
                    If StrDynTlBarSess(0) = ToolTxt.Value Then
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
    ''' Reloads the list and keeps the previous selection by value. The "&lt;Select&gt;" entry with
    ''' value "" is added first, so an empty earlier selection lands on it. If the earlier value is
    ''' not in the new list, FindByValue returns Nothing and nothing is selected again.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrOldText As String = "<Select>"
            Dim StrOldValue As String = ""
            Dim ds As DataSet
            ' The date-time stamp is written into the entity variables before they are serialised,
            ' so the list request carries the current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The request XML is built from ColnEntVar and dsFlds. The reply is converted into a
            ' DataSet whose first table supplies the items.
            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrOldText = ctrlName.SelectedItem.Text
                StrOldValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)
                Dim rowCntr As Integer
                If dt.Rows.Count > 0 Then
                    For rowCntr = 0 To dt.Rows.Count - 1
                        'Check the column count
                        If dt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dt.Rows(rowCntr).Item(0), dt.Rows(rowCntr).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dt.Rows(rowCntr).Item(0), dt.Rows(rowCntr).Item(0)))
                        End If
                    Next
                End If
                dt = Nothing
            End If
            ' The old value goes through FnChkDBNull first, so it is trimmed and free of line
            ' breaks before the lookup.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrOldValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrOldValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the denomination summary. It writes one ITEMDET row per currency found in the
    ''' business-options XML. Amount is the sum of TxnAmount for that CyID, and TxnType comes from
    ''' the first row of that currency. For example, rows (INR,100), (USD,50), (INR,25) give INR 125
    ''' and USD 50. This runs only when denominations are required and objDenom is given.
    ''' </summary>
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim blnAlreadyPresent As Boolean
            Dim intRowCtr As Integer
            Dim intRowCntr As Integer
            Dim intCompRowCtr As Integer
            Dim dblAmount As Double
            Dim dtrNewRowCU As DataRow
            Dim drNewCUItemDet As DataRow
            Dim dsDenom As New DataSet
            Dim dsDenomComp As New DataSet
            Dim dcCol As DataColumnCollection
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.Yes And Not IsNothing(objDenom) Then
                If objBOCtrl.GetXML <> "" Then
                    dsDenomComp = New DataSet
                    dsDenomComp.Tables.Add("Table")
                    dcCol = dsDenomComp.Tables(0).Columns
                    dsDenomComp.Tables(0).TableName = "ITEMDET"
                    intRowCntr = 0
                    dsDenomComp.DataSetName = "DenomDet"
                    ' All four columns are strings, so Amount must be converted with CDbl before
                    ' more is added to it.
                    With dcCol
                        .Add("CyID", System.Type.GetType("System.String"))
                        .Add("Amount", System.Type.GetType("System.String"))
                        .Add("DenAmt", System.Type.GetType("System.String"))
                        .Add("TxnType", System.Type.GetType("System.String"))
                    End With
                    dsDenom = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")

                    ' For each source row, the inner loop looks for its CyID among the rows built
                    ' so far. In the summary's example, the third row (INR) matches the first
                    ' built row, so the branch below adds 25 to that row's stored 100, giving 125.
                    ' A new currency such as USD finds no match and gets its own row holding its
                    ' TxnAmount.
                    For intRowCtr = 0 To dsDenom.Tables(0).Rows.Count - 1
                        If dsDenomComp.Tables(0).Rows.Count > 0 Then
                            blnAlreadyPresent = False
                            For intCompRowCtr = 0 To dsDenomComp.Tables(0).Rows.Count - 1
                                If dsDenom.Tables(0).Rows(intRowCtr)("CyID") = dsDenomComp.Tables(0).Rows(intCompRowCtr)("CyID") Then
                                    dblAmount = CDbl(dsDenom.Tables(0).Rows(intRowCtr)("TxnAmount")) + dblAmount
                                    blnAlreadyPresent = True
                                    Exit For
                                Else
                                    dblAmount = dsDenom.Tables(0).Rows(intRowCtr)("TxnAmount")
                                End If
                            Next
                        Else
                            dblAmount = dsDenom.Tables(0).Rows(intRowCtr)("TxnAmount")
                        End If
                        If blnAlreadyPresent = False Then
                            dtrNewRowCU = dsDenomComp.Tables(0).NewRow
                            dsDenomComp.Tables(0).Rows.Add(dtrNewRowCU)
                            ' intRowCntr counts the rows added so far, so it is the index of the
                            ' row just appended.
                            drNewCUItemDet = dsDenomComp.Tables(0).Rows(intRowCntr)
                            drNewCUItemDet("CyID") = dsDenom.Tables(0).Rows(intRowCtr)("CyID")
                            drNewCUItemDet("Amount") = dblAmount
                            drNewCUItemDet("DenAmt") = "0"
                            ' TxnType comes from the Option column of the row that first
                            ' introduced the currency; later rows of the same currency do not
                            ' change it.
                            drNewCUItemDet("TxnType") = dsDenom.Tables(0).Rows(intRowCtr)("Option")
                            drNewCUItemDet = Nothing
                            intRowCntr = intRowCntr + 1
                        Else
                            For intCompRowCtr = 0 To dsDenomComp.Tables(0).Rows.Count - 1
                                If dsDenom.Tables(0).Rows(intRowCtr)("CyID") = dsDenomComp.Tables(0).Rows(intCompRowCtr)("CyID") Then
                                    dsDenomComp.Tables(0).Rows(intCompRowCtr)("Amount") = CDbl(dsDenomComp.Tables(0).Rows(intCompRowCtr)("Amount")) + CDbl(dsDenom.Tables(0).Rows(intRowCtr)("TxnAmount"))
                                    dsDenomComp.Tables(0).Rows(intCompRowCtr)("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    ' The grouped table, a DenomDet data set with ITEMDET rows, is serialised by
                    ' FnXMLInAttrFrmt and stored on objDenom.
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(dsDenomComp)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#Region "Public Functions"
    ''' <summary>
    ''' KeyWords is split with StrSeperator. Parts 3 to 7 fill HDNOprBrID, CHKCHKForIDH, TXTOprID,
    ''' LBLBusnDt and TTNInsGrpID, in that order. Parts 0 and 1 are not read here, and parts beyond
    ''' 7 are ignored. A shorter string simply fills fewer fields.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strTmp() As String
            strTmp = Split(KeyWords, StrSeperator)
            For intCol As Integer = 3 To strTmp.Length - 1
                Select Case intCol
                    Case 3
                        HDNOprBrID.Value = strTmp(3).ToString
                    Case 4
                        FnSetBlnValue(CHKCHKForIDH, strTmp(4).ToString)
                    Case 5
                        TXTOprID.Text = strTmp(5).ToString
                    Case 6
                        LBLBusnDt.Text = strTmp(6).ToString
                    Case 7
                        TTNInsGrpID.Text = strTmp(7).ToString
                End Select
            Next
            ' Part 2 is the toolbar mode: "C" becomes "M", an empty part becomes "Z", and anything
            ' else is used as is. With fewer than three parts the mode is "Z".
            If strTmp.Length > 2 Then
                Select Case strTmp(2)
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = strTmp(2)
                End Select
                ' When a primary key was left in the session, the page loads the business options
                ' and runs the toolbar action for the chosen mode. PRIMARYKEY is cleared
                ' afterwards whether or not it was used, so only one request consumes it.
                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBCusShrOpening, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBCusShrOpening.ShowPending = "Y"
                End If
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' ParentPgAction is the first character of the stored operation tag. It is taken from
    ''' ViewState OprtnTagTemp when that is set, otherwise from evOprtnTag. A leading "G" is
    ''' recorded as "N", so "G..." gives "N" while "M..." gives "M".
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

End Class
