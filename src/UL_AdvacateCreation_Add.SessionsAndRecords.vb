' Carries the page's query-string state across postbacks, converts checkbox and database values,
' and runs the server calls behind this page's toolbar actions. The hidden field HdnPageQryStrVal
' holds four pipe-separated parts taken from MID, SCR, MPT and ACR. The second part is the screen
' ID that keys Session entries shared with a child page. The data methods stamp evDateTime and
' build an XML message from ColnEntVar and dsFlds. They send it through objOMan, parse the reply
' back into the same objects, and then call FnExecuteTask. ViewState keeps flags, scripts and
' toolbar values between requests.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Web
Imports WELNONOFRW.FRW
Imports System.Web.Services
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.io
Imports System.Web.Mail
Imports System.configuration
Imports System.Web.HttpContext


Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

    '########################################## PRIVATE VARIABLES ##########################################
    'Class level variale declaration for Dynamic page 
    '########################################## END OF PRIVATE VARIABLES ##########################################
    '###################################################################################################################################################
    '########################################## END OF APPLICATION SPECIFIC FUNCTION TO DECIDE THE ACTION  CALLED BTWN TWO PARENT PAGES ##########################################

    Private Function FnInitScrSessions()
        'var declaration
        Dim strPrevQryStr As String
        'end of var declaration
        Try
            ' The old value is read before the field is rebuilt, because each missing key falls
            ' back to the same position (1 to 4) of it. For example, an old value "M1|S2|P|T" with
            ' only MID=M9 in the request becomes "M9|S2|P|T".
            strPrevQryStr = HdnPageQryStrVal.Value
            ' In Visual Basic a missing key (Nothing) compares equal to "", so an absent key and
            ' an empty key both take the fallback branch.
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevQryStr, 1) & "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 2) & "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 3) & "|"
            End If

            If Not Request.QueryString("ACR") = "" Then
                ' The fourth part gets no trailing "|", so the rebuilt value always has exactly
                ' three separators.
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevQryStr, 4)
            End If
            ' HdnStrTag is only overwritten when the fourth part is non-empty; otherwise it keeps
            ' whatever it held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            ' The bare Throw rethrows the caught exception with its original stack, so this Try
            ' block, like the others in this class, adds no handling.
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Ctrl is late-bound, so Checked is looked up at run time and any object without that property
    ''' fails there. The "Y"/"N" result is the format that FnSetBlnValue reads back.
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

    'Function to Set Check box values from values 
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Any value other than "Y", including "" and "N", leaves the box unchecked.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        ' DBNull becomes "" for "String" and 0 for the four numeric type names; the type name is
        ' trimmed and compared in upper case. For any other type name the value is passed on
        ' unchanged.
        Try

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

            'replace carriage return value 
            strValue = Replace(strValue, Chr(13) & Chr(10), "", 1)
            ' The fourth argument of Replace is the start position, not a count, so every
            ' occurrence is removed. For example, "a" & vbCrLf & "b" & vbCr & "c " becomes "abc"
            ' after the trim. The result is the String returned by Replace, so a numeric DBNull
            ' comes back as "0".
            strValue = Replace(strValue, Chr(13), "", 1)
            strValue = Replace(strValue, Chr(10), "", 1)

            'To remove prefixing and succeeding space if exists.
            strValue = Trim(strValue)
            Return strValue
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        Try
            ' Any CHILD value other than Nothing, "YES" or "NO" leaves IsChildPage as it was. The
            ' result is kept in ViewState for later postbacks.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        'Var decl
        Dim strScrId As String
        'Var decl
        Try
            ' The screen ID is the second part of the hidden query-string value. Both Session
            ' entries keyed by it must be present, or nothing happens.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    ' The operation tag is set from the parent toolbar action first.
                    ' ProcRetKeyFldValFrmSes then runs and may set ToolTxt and run a toolbar
                    ' action of its own.
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    '###################################################################################################################################################
    'Purpose : Function to populate Checks
    '''''(Depending on check tag on the dataset)
    'Enables setting of Enable\Disable \control of the property with OM Task groups
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim MyRow As DataRow
        Dim StrResult As String = ""
        Dim StrCtlId As String
        Dim i As Integer
        Dim len As Integer
        Dim StrCheckEnable As String
        Dim StrCheckVisible As String
        Dim StrReadOnly As String
        Dim StrRowHide As String
        Dim StrColClear As String
        Dim StrFocusToCtrl As String
        Try

            ' Builds one FnTaskGroupsProp(...) script call per row of TBLOMTASK that has a
            ' non-empty CTLID, with the flag columns lower-cased, one call per line. For example,
            ' a row with CTLID "TXTA", ENABLE "N", VISIBLE "Y", READONLY "", ROWHIDE "" and
            ' CLEARCTL "Y" adds FnTaskGroupsProp('TXTA','n','y','','','y'). With no rows, len is
            ' -1, the loop does not run and "" is returned.
            len = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For i = 0 To len
                MyRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                StrCtlId = ""

                StrCtlId = Trim(FnChkDBNull(MyRow("CTLID"), "String"))
                StrCheckEnable = LCase(Trim(FnChkDBNull(MyRow("ENABLE"), "String")))
                StrCheckVisible = LCase(Trim(FnChkDBNull(MyRow("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(MyRow("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(MyRow("ROWHIDE"), "String")))
                StrColClear = LCase(Trim(FnChkDBNull(MyRow("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(MyRow("FOCUSTOCTRL"), "String"))

                If StrCtlId <> "" Then
                    StrResult += "FnTaskGroupsProp('" & StrCtlId & "'," _
                            & "'" & StrCheckEnable & "'," _
                            & "'" & StrCheckVisible & "'," _
                            & "'" & StrReadOnly & "'," _
                            & "'" & StrRowHide & "'," _
                            & "'" & StrColClear & "')" & vbCrLf

                    ' Each qualifying row with a FOCUSTOCTRL value overwrites the ViewState entry,
                    ' so the last such row decides the focus.
                    If StrFocusToCtrl <> "" Then
                        Me.ViewState.Item("FocusToCtrl") = StrFocusToCtrl
                    End If

                End If
                MyRow = Nothing
            Next
            Return StrResult

        Catch
            Throw
        End Try

    End Function

    '###################################################################################################################################################
    'Purpose : calls function to populate check tags
    'Enables setting of Enable\Disable \control of the property with OM Task groups
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Dim StrOMTaskGroup As String
        Try
            ' An empty script string skips script registration and focus setting.
            StrOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If StrOMTaskGroup <> "" Then
                ' Both branches store the script in ViewState and register it. They differ only in
                ' the flag telling ProcRegStartOMTask whether an "OMTask" startup script is
                ' already registered.
                If Not Me.IsStartupScriptRegistered("OMTask") Then
                    Me.ViewState.Item("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    Me.ViewState.Item("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If
                ' FocusToCtrl is read from ViewState, so a value stored on an earlier request
                ' still sets focus here. An empty string compares equal to Nothing and is skipped.
                If Me.ViewState.Item("FocusToCtrl") <> Nothing Then
                    SetFocus(Me.ViewState.Item("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    '##########################################FNASSIGNCAPTIONS###################################################################################################
    ' purpose   : populate captionas for label when visible is true and return totally to captioned 
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, _
                            ByVal ResValue As String) As String
        Dim blnStat As Boolean
        Dim strPath As String
        Dim objNodeList As System.Xml.XmlNodeList
        Dim objnode As XmlNode
        Try

            ' The caption is replaced only when ResValue is non-empty and a DETAIL/Table element
            ' whose PageCtlName equals StrName has a PageCtlCaption child. Only the first such
            ' caption is written. The change is made in xmlDoc itself.
            blnStat = False

            If ResValue <> Nothing Then
                strPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                objnode = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(objnode) Then
                    objNodeList = objnode.ParentNode.SelectNodes("PageCtlCaption")
                    If objNodeList.Count > 0 Then
                        objNodeList.Item(0).InnerText = ResValue
                        blnStat = True
                    End If

                End If
            End If
            ' For example, StrName "LBLName" with ResValue "Agent" and a matching node returns
            ' "Agent". With no match, or an empty ResValue, strCaptn comes back unchanged.
            If blnStat = True Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try
    End Function

    '##################################################################################################################################################
    'Purpose : To retrieve value from OM for session and assign value to that sessions
    Private Function FnAssgnSessValFrmOM()
        Dim y As Integer
        Dim ArrColVal() As String
        Dim lenY As Integer
        Dim ArrSession(2) As String

        Try

            'If OM has a value for opening session value then assign to session variable 
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' evOMSessionValue is a comma-separated list of name|value pairs. For example,
                ' "A|1,B|2" sets Session("A") = "1" and Session("B") = "2". Empty entries, such as
                ' those from a trailing comma, are skipped at the check below.
                ArrColVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                lenY = ArrColVal.Length - 1

                For y = 0 To lenY
                    If ArrColVal(y) <> "" Then
                        ' An entry without "|" is skipped. Anything after a second "|" is ignored,
                        ' so "A|1|x" stores "1".
                        ArrSession = FnSplit(ArrColVal(y), "|")
                        ' Each FnSplit call replaces the array declared with three slots, so
                        ' Length reflects the actual split. The check therefore guards the read of
                        ' index 1.
                        If ArrSession(0) <> "" AndAlso ArrSession.Length > 1 Then
                            Session.Item(ArrSession(0)) = ArrSession(1)
                        End If
                    End If
                Next y
            End If

        Catch
            Throw
        End Try

    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' The Visual Basic Split is used with its defaults, so there is no limit on parts and
            ' matching is on the exact separator text.
            Return Strings.Split(Value, Splitter)
        Catch
            Throw
        End Try

    End Function

    '##########################################FNCTLSPECTASKS###################################################################################################
    ' purpose   :   Peforms any control specific work fill
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try

            ' Only an exact match of "CBOAgentStatus" does any work: it refills that list from
            ' "DSAStatus" and CBOResidential from "DSAResiPrf". Any other ID does nothing.
            Select Case CtlID
                Case "CBOAgentStatus"
                    Me.FnFillcombo(Me.CBOAgentStatus, "DSAStatus")
                    FnFillcombo(Me.CBOResidential, "DSAResiPrf")
            End Select
        Catch
            Throw
        End Try
    End Function

    '###################################################################################################################################################
    'Purpose : Function to manage modified and unmodified status
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim aryTemp() As String
        Try
            ' HDNDynTlBrChange holds a "#"-separated value whose first part is a toolbar action.
            ' On a normal call, when that action differs from ToolTxt, the value is moved into
            ' ViewState and the hidden field is cleared.
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    aryTemp = Split(HDNDynTlBrChange.Value, "#")
                    If aryTemp(0) <> ToolTxt.Value Then
                        Me.ViewState.Item("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            ElseIf IsFrmErrMsg = True Then
                ' On the error path the move is reversed, but only when the saved action equals
                ' ToolTxt. For example, "M#x" stored while ToolTxt was "S" is put back into the
                ' hidden field when an error is reported with ToolTxt "M".
                If Me.ViewState.Item("DynTlBar") <> "" Then
                    aryTemp = Split(Me.ViewState.Item("DynTlBar"), "#")
                    If aryTemp(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = Me.ViewState.Item("DynTlBar")
                        Me.ViewState.Item("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    '###################################################################################################################################################
    'Purpose : THIS FUNCTION WILL POPULATE combos when called
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim dsPurpose As DataSet
        Dim i As Integer
        Dim len As Integer
        Dim strInitialVal As String = "<Select>"
        Dim strInitialKey As String = ""
        Try
            ' The timestamp is written before the XML message is built, so the list request
            ' carries the current date and time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsPurpose = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")

            ' The selected key is captured before Items.Clear, because the list is rebuilt and the
            ' selection would otherwise be lost.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strInitialVal = ctrlName.SelectedItem.Text
                strInitialKey = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If dsPurpose.Tables.Count > 0 Then
                Dim tbl As DataTable = dsPurpose.Tables(0)
                If tbl.Rows.Count > 0 Then
                    For i = 0 To tbl.Rows.Count - 1
                        ' A two-column row gives text from column 0 and value from column 1. For
                        ' example, ("Active","A") shows "Active" with key "A", while a one-column
                        ' row ("Active") uses "Active" for both.
                        If tbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(tbl.Rows(i).Item(0), tbl.Rows(i).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(tbl.Rows(i).Item(0), tbl.Rows(i).Item(0)))
                        End If
                    Next

                End If
                tbl = Nothing
            End If
            ' If the earlier key is not in the new list, FindByValue returns Nothing and nothing is
            ' selected again. An empty key selects the "<Select>" item added above.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strInitialKey, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strInitialKey, "String")).Selected = True

        Catch
            Throw
        End Try
    End Function

    '###################################################################################################################################################
    'Purpose : Function to process key field values when it returns from child page.
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim arrKeyWords() As String
        Dim i As Integer
        Dim len As Integer
        Try
            ' The value is split on StrSeperator. Parts 3 and 4 are key fields, part 2 is the
            ' action code, and any parts after 4 are ignored.
            arrKeyWords = Split(KeyWords, StrSeperator)
            len = arrKeyWords.Length - 1
            ' The loop starts at 3 and stops at the last part, so a value with only four parts
            ' sets TXTBrID and leaves TXTAgentID and CHKPrimary untouched.
            For i = 3 To len
                Select Case i
                    Case 3
                        CType(TXTBrID, TTText.FRW.TTText).Text = arrKeyWords(3).ToString()
                    Case 4
                        CType(TXTAgentID, TTText.FRW.TTText).Text = arrKeyWords(4).ToString()
                        ' The same part fills both TXTAgentID and CHKPrimary, so the box is
                        ' checked only when that part is exactly "Y".
                        FnSetBlnValue(CHKPrimary, arrKeyWords(4).ToString())
                End Select
            Next
            If arrKeyWords.Length > 2 Then
                Select Case arrKeyWords(2)
                    ' For "C", ToolTxt keeps "C" but the toolbar runs the "M" action. For example,
                    ' parts (p0, p1, "C", "B01", "AG7") set TXTBrID "B01" and TXTAgentID "AG7",
                    ' leave CHKPrimary unchecked, and call FnToolbarActions("M", True).
                    Case "C"
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A value of fewer than three parts sets "Z" without calling FnToolbarActions.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

    '###########################Fnassignsessionvar####################################################################################
    'Purpose: Function to assign operation tag value for parentpgaction variable and VALUE WILL BE PICKED UP frm prompttextbox
    Public Function FnAsgnSessionVar()
        Try
            ' The ViewState value takes priority over the evOprtnTag column. An empty string there
            ' compares equal to Nothing, so it falls back to the column.
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                ' Only the first character is kept, and "G" is stored as "N". For example, "GX"
                ' gives "N" and "MOD" gives "M".
                If Strings.Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Strings.Left(Me.ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Strings.Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Strings.Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    '###########################FNRETSESSIONVAR
    'Purpose: Function to assign and retrive operation tag value for child page and
    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" forces "V". Any other type takes the Session("ParentPgAction") value
            ' written by FnAsgnSessionVar.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            ' The action is written to evOprtnTag before FnAssignToDataset runs, so both steps see
            ' the same action.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

#Region "Methods Related to the Server Side Events"
    '###################################################################################################################################################
    'Purpose    : Function to save Values currently entered thru the page
    Public Function FnSaveValues()
        Try
            Dim strVal() As String
            ' FnAssignToDataset runs first and evDateTime is stamped next, so both take effect
            ' before FuncSetXMLString builds the message that is sent.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Element 0 of the reply is returned to the caller. Element 1 is XML parsed back into
            ' ColnEntVar and dsFlds, so FnExecuteTask then runs against the refreshed data. With
            ' no As clause, the function returns Object.
            strVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    '###################################################################################################################################################
    'Purpose    : Function to retrieve entered Values
    Public Function FnRetValues() As String
        Try
            Dim strVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The fetch functions that follow share this body and call FnFetchFrmDB the same way.
            ' Their requests differ only in what ColnEntVar and dsFlds hold when each is called.
            strVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    '###################################################################################################################################################
    'Purpose    : Function to display unauthorised records 
    Public Function FnGetUnauthorised() As String
        Try
            Dim strVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Same fetch sequence as FnRetValues: assign, stamp, FnFetchFrmDB, parse element 1,
            ' return element 0, then FnExecuteTask.
            strVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    '###################################################################################################################################################
    'Purpose    : Function to History Values currently entered thru the page
    Public Function FnGetHistoryValues() As String
        Try
            Dim strVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The request is built the same way as the other fetches, so any history-specific
            ' selection must already be in ColnEntVar or dsFlds.
            strVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    '###################################################################################################################################################
    'Purpose    : Function to Draft Value VALUES  thru the page

    Public Function FnGetDraftValues() As String
        Try
            Dim strVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Here too the body matches the other fetches; only the state passed in differs.
            strVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    '###################################################################################################################################################
    'Purpose    : Function to delete values from the DB
    Public Function FnDeleteValues() As String
        Try
            Dim strVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Follows the same order as the save path but calls FnDeleteFrmDB. The reply still
            ' goes back into dsFlds before FnExecuteTask runs.
            strVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region
    '##########################################Designer Code###################################################################################################
    ' purpose   : declarations of controls added

End Class
