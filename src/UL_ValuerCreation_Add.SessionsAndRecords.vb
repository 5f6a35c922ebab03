' Holds the session and record helpers for this page. FnInitScrSessions rebuilds a four-slot
' hidden field from the query string, and later calls read their slots from it. Checkbox, session,
' view state and the shared field collection exchange values through small converters. Every
' record operation follows the same path: it copies the form into ColnEntVar and dsFlds, stamps
' evDateTime, and sends the XML of that state to objOMan. It then parses the reply back into the
' same structures, returns the reply's first element and runs FnExecuteTask. Rows of TBLOMTASK
' become client script calls, and view state keeps that script and the focus target across
' postbacks.
Imports System.Data.SqlClient
Imports System.Xml

Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Data.OleDb

Imports TTUtils.CO
Imports TTUtils.CV
Imports TTUtils.CI
Imports TTUtils
Imports TTUtils.WB
Imports TTUtils.DB2
Imports TTUtils.TTTab

Imports Filetransfer.WB
Imports WELNONOFRW.FRW

Imports System.Math
Imports System.Collections.ObjectModel


Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Both strings are handed to FuncGetXMLString on every record round trip, next to the field
    ''' collection and dataset being refilled.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    ''' <summary>
    ''' ColnEntVar and dsFlds are the shared state that FuncSetXMLString serialises before each
    ''' objOMan call, so FnAssignToDataset must run first to make them current.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' When StrScrType is "V", FnRetSessionVar forces ToolTxt to "V" whatever the session holds.
    ''' </summary>
    Dim StrScrType As String
    ''' <summary>
    ''' Set from the CHILD query parameter and copied into view state so postbacks can still read
    ''' it.
    ''' </summary>
    Dim IsChildPage As Boolean

    Protected WithEvents CBOResidential As Global.System.Web.UI.WebControls.DropDownList

    ''' <summary>
    ''' Writes HdnPageQryStrVal as MID|SCR|MPT|ACR. Each slot takes the query string value when
    ''' there is one, and otherwise keeps that slot from the earlier hidden value, so a postback
    ''' without parameters keeps the first request's values. Example: MID=5, SCR=AB, MPT=P, ACR=Q
    ''' gives "5|AB|P|Q".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The earlier value is saved before the first assignment overwrites the field, because
            ' every fallback below reads from this copy.
            Dim StrPgQrystrVal As String = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString.Item("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPgQrystrVal, 1) + "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPgQrystrVal, 2) + "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPgQrystrVal, 3) + "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                ' ACR is the last slot, so no pipe follows it.
                HdnPageQryStrVal.Value += Request.QueryString.Item("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPgQrystrVal, 4)
            End If

            ' HdnStrTag takes the ACR slot only when that slot is non-empty, so an earlier tag
            ' survives an empty ACR.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

    'For the CheckBox Fields
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            ' Ctrl is late bound, so any object with a Checked property works. The "Y"/"N" result
            ' is the format that FnSetBlnValue reads back.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    'For the CheckBox Fields
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact uppercase "Y" checks the box; "y", empty or any other text clears it.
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
    ''' Turns DBNull into "" for String, or into 0 for the numeric type names; the type name is
    ''' matched after trimming and ignoring case. Other type names skip this substitution. The value
    ''' then loses all line breaks and is trimmed, and Replace makes the result a string, so 0 comes
    ''' back as "0". Example: "ab" &amp; vbCrLf &amp; " " returns "ab".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' CRLF pairs go first, then lone CR and LF, so line breaks disappear without being
            ' replaced by spaces.
            strValue = Replace(strValue, Chr(13) + Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            'to Verify weather page is child or parent
            If Request.QueryString("CHILD") Is Nothing Then
                ' A missing CHILD parameter means a parent page. A value other than YES or NO
                ' leaves IsChildPage as it was.
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            'to retain the varibale on post back
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            ' The SCR slot is used as the prefix of the session keys read below.
            Dim StrPrevSessionVar As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both PrntTlBarAXN and CALLED must be present. The operation tag is set from the
            ' parent's toolbar action before the CALLED key string fills the key fields and drives
            ' the toolbar.
            If Session(StrPrevSessionVar & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrPrevSessionVar & "CALLED") IsNot Nothing Then
                    Call FnChangeColValues("evOprtnTag", CStr(Session(StrPrevSessionVar & "PrntTlBarAXN")), False)
                    Call ProcRetKeyFldValFrmSes(CStr(Session(StrPrevSessionVar & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one FnTaskGroupsProp(...) script line, ended by CRLF, for each TBLOMTASK row that has
    ''' a non-empty CTLID; rows with an empty CTLID are skipped. The flags are lower-cased and the
    ''' control ID is not. Example: CTLID TXTA, ENABLE "True", VISIBLE "N" gives
    ''' FnTaskGroupsProp('TXTA','true','n',...). If no row qualifies, the result is Nothing, which
    ''' compares equal to "" for callers.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            ' For an empty table this bound is -1, so the loop runs zero times.
            Dim TotalCtls As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim Srno As Integer, StrCtlID As String
            Dim StrEnable As String, StrVisible As String, StrReadOnly As String, StrRowHide As String, StrClearCtl As String
            Dim FocusToCtrl As String

            Dim OMTaskGrp As String

            For Srno = 0 To TotalCtls

                With dsFlds.Tables("TBLOMTASK").Rows(Srno)
                    StrCtlID = ""

                    StrCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    FocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If Not StrCtlID = "" Then
                        OMTaskGrp += "FnTaskGroupsProp('" + StrCtlID + "','" + StrEnable + "','" + StrVisible + "','" + StrReadOnly + "','" + StrRowHide + "','" + StrClearCtl + "')" & vbCrLf
                        ' A later row's focus target replaces an earlier one, so the last
                        ' qualifying non-empty FOCUSTOCTRL wins.
                        If Not FocusToCtrl = "" Then ViewState("FocusToCtrl") = FocusToCtrl
                    End If

                End With
            Next
            Return OMTaskGrp
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the generated script in view state for postbacks. The second argument to
    ''' ProcRegStartOMTask tells it whether an "OMTask" startup script is already registered.
    ''' Nothing is registered or focused when the script is empty.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim OMTaskGroup As String

            OMTaskGroup = FnOMTaskGroupsProp(dsFlds)

            If Not OMTaskGroup = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then

                    ViewState("OMTaskGroup") = OMTaskGroup
                    Call ProcRegStartOMTask(OMTaskGroup, False)
                Else

                    ViewState("OMTaskGroup") = OMTaskGroup
                    Call ProcRegStartOMTask(OMTaskGroup, True)
                End If

                ' Nothing here clears FocusToCtrl, so a target saved on an earlier request can
                ' still take focus.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the first DETAIL/Table whose PageCtlName equals StrName and overwrites that row's
    ''' first PageCtlCaption with ResValue, changing xmlDoc in place. It returns ResValue only when
    ''' that write happened, and strCaptn otherwise. An empty ResValue equals Nothing in VB, so it
    ''' counts as absent.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String

        Dim xmlElmts As XmlNodeList
        Dim xmlElmt As XmlNode
        Dim strXpath As String
        Dim blnChangeCommLabel As Boolean

        Try
            blnChangeCommLabel = False
            If Not ResValue = Nothing Then
                ' StrName sits inside a single-quoted XPath literal, so it has to be free of
                ' apostrophes to form a valid expression.
                strXpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlElmt = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xmlElmt) Then
                    xmlElmts = xmlElmt.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlElmts.Count > 0 Then
                        xmlElmts.Item(0).InnerText = ResValue
                        blnChangeCommLabel = True
                    End If
                End If
            End If
            If blnChangeCommLabel Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' evOMSessionValue holds comma-separated key|value pairs. Each pair with a non-empty key and
    ''' at least one pipe sets Session(key) to the value, and text after a second pipe is ignored.
    ''' Example: "A|1,B|2" sets Session("A")="1" and Session("B")="2"; an entry without a pipe is
    ''' skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() As Object

        Dim strKeyVal(), StrSessions() As String
        Dim intUbound, ind As Integer

        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                strKeyVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intUbound = strKeyVal.Length - 1
                For ind = 0 To intUbound
                    If Not strKeyVal(ind) = "" Then
                        ReDim StrSessions(2)
                        StrSessions = FnSplit(strKeyVal(ind), "|")
                        If Not StrSessions(0) = "" AndAlso StrSessions.Length > 1 Then Session(StrSessions(0)) = StrSessions(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' Binary comparison makes the match on the splitter case-sensitive.
            Return Split(Value, Splitter, , CompareMethod.Binary)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only CBOAgentStatus has a special task: it refills both the agent status and the residential
    ''' combos from their list purposes. Any other ID does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOAgentStatus"
                    Call FnFillcombo(CBOAgentStatus, "DSAStatus")
                    Call FnFillcombo(CBOResidential, "DSAResiPrf")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first "#" part of HDNDynTlBrChange is compared with ToolTxt. On a normal call, a pending
    ''' change whose first part differs from the current action is moved into view state and the
    ''' field is cleared. On the error-message path, the moved value goes back into the field only
    ''' when its first part matches ToolTxt, and it is then cleared. Example: field "M#x" with
    ''' ToolTxt "A" is moved; a later error call with ToolTxt "M" restores it.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrChangedVal(), StrValue() As String
            If Not IsFrmErrMsg Then
                If Not HDNDynTlBrChange.Value = "" Then
                    StrChangedVal = Split(HDNDynTlBrChange.Value, "#")
                    If Not StrChangedVal(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A missing view state entry compares equal to "", so this branch is skipped when
                ' nothing was moved.
                If ViewState("DynTlBar") <> "" Then
                    StrValue = Split(CStr(ViewState("DynTlBar")), "#")
                    If StrValue(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = CStr(ViewState("DynTlBar"))
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stamps evDateTime, asks objOMan for the list named by strPurpose using the current field
    ''' XML, and rebuilds the items with "&lt;Select&gt;" (value "") first. A two-column row
    ''' supplies text and value; a one-column row uses its single value for both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsCboItem As DataSet
            Dim varI As Integer
            Dim strOldText As String = "<Select>"
            Dim StrOldValue As String = ""

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            dsCboItem = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strOldText = ctrlName.SelectedItem.Text
                StrOldValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()

            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If dsCboItem.Tables.Count > 0 Then
                With dsCboItem.Tables(0)
                    If .Rows.Count > 0 Then
                        For varI = 0 To .Rows.Count - 1
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(varI)(0), .Rows(varI)(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(varI)(0), .Rows(varI)(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The earlier selection is restored by value, not by text, and only if that value
            ' still exists in the new list.
            If Not IsNothing(ctrlName.Items.FindByValue(CStr(FnChkDBNull(StrOldValue, "String")))) Then ctrlName.Items.FindByValue(CStr(FnChkDBNull(StrOldValue, "String"))).Selected = True
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Splits KeyWords on StrSeperator. Part 3 fills TXTBrID. Part 4 fills TXTAgentID and also sets
    ''' CHKPrimary, which is checked only when that part is exactly "Y". Parts after 4 are ignored,
    ''' and part 2 chooses the toolbar action. Example: parts x, y, M, BR1, AG2 give TXTBrID "BR1",
    ''' TXTAgentID "AG2" and FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strKeyVal() As String
            Dim intUbound, ind As Integer
            strKeyVal = Split(KeyWords, StrSeperator)

            intUbound = strKeyVal.Length - 1
            ' Starting the loop at 3 means text with fewer than four parts fills no key field and
            ' causes no index error.
            For ind = 3 To intUbound
                Select Case ind
                    Case 3
                        CType(TXTBrID, TextBox).Text = strKeyVal(3).ToString
                    Case 4
                        CType(TXTAgentID, TextBox).Text = strKeyVal(4).ToString
                        Call FnSetBlnValue(CHKPrimary, strKeyVal(4).ToString)
                End Select
            Next

            ' An action slot of "C" keeps "C" in ToolTxt but drives the toolbar as "M". An empty
            ' slot becomes "Z". Text with fewer than two separators sets "Z" without calling
            ' FnToolbarActions.
            If strKeyVal.Length > 2 Then
                Select Case strKeyVal(2)
                    Case "C"
                        ToolTxt.Value = strKeyVal(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKeyVal(2)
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
    ''' Stores the first letter of the saved OprtnTagTemp, or of the current evOprtnTag when none is
    ''' saved, as ParentPgAction, with "G" mapped to "N". Example: "GX" gives "N" and "MOD" gives
    ''' "M"; an empty tag gives "".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(CStr(ViewState("OprtnTagTemp")), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CStr(ViewState("OprtnTagTemp")), 1)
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
    ''' Reads back what FnAsgnSessionVar stored unless the screen type forces "V", then makes it
    ''' both ToolTxt and the operation tag before refreshing the dataset.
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

    ''' <summary>
    ''' The order matters. The form goes into the dataset, the timestamp is set, and the state is
    ''' serialised and saved through FnSetToDB. Element 1 of the reply is parsed back into
    ''' ColnEntVar and dsFlds, element 0 is returned, and FnExecuteTask runs against the refreshed
    ''' data. The reply needs at least two elements.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            Dim strDetActval() As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), True)
            strDetActval = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strDetActval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strDetActval(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same path as FnSaveValues, with FnFetchFrmDB as the database call.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim strDetActval() As String

            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), True)
            strDetActval = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strDetActval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnRetValues = strDetActval(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs exactly the same code as FnRetValues. Any difference in what comes back depends only on
    ''' what ColnEntVar and dsFlds hold when it is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim strDetActval() As String

            Call FnAssignToDataset()

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), True)

            strDetActval = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)


            Call objXmlMsg.FuncGetXMLString(strDetActval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnGetUnauthorised = strDetActval(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same fetch path as FnRetValues. The result depends only on the field state set
    ''' before the call.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim strDetActval() As String

            Call FnAssignToDataset()

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), True)

            strDetActval = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)


            Call objXmlMsg.FuncGetXMLString(strDetActval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnGetHistoryValues = strDetActval(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same fetch path as FnRetValues. The result depends only on the field state set
    ''' before the call.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim strDetActval() As String

            Call FnAssignToDataset()

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), True)

            strDetActval = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            Call objXmlMsg.FuncGetXMLString(strDetActval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnGetDraftValues = strDetActval(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Keeps the same serialise, call, parse and FnExecuteTask order as FnSaveValues, with
    ''' FnDeleteFrmDB as the database call.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim strDetActval() As String

            Call FnAssignToDataset()

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), True)

            strDetActval = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            Call objXmlMsg.FuncGetXMLString(strDetActval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnDeleteValues = strDetActval(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

End Class
